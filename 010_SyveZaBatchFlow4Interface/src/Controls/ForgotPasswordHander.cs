/*
 * Declares a callback signature that receives the sending object and an email string.
 */
namespace SyveZa.BatchFlow4.Interface.Controls
{
	public delegate void ForgotPasswordHander(object sender, string email);
}
