using Patagames.Pdf.Net.Controls.WinForms;

namespace SyveZa.BatchFlow4.Controls.DocumentUtils
{
    /// <summary>
    /// The PDF viewer that ctrlDocumentViewer shows its document in.
    /// </summary>
    public class FuturePdfViewer : PdfViewer
    {
    }
}
