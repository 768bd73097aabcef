/*
 * Empty public class in the document viewer namespace; it holds no members.
 */
namespace SyveZa.Batchflow4.Controls.DocumentViewer
{
    public class ViewerPlaceholder
    {
    }
}
