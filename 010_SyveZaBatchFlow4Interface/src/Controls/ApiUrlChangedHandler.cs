/*
 * Declares a callback signature that receives the sending object and an API URL string.
 */
namespace SyveZa.BatchFlow4.Interface.Controls
{
	public delegate void ApiUrlChangedHandler(object sender, string apiUrl);
}
