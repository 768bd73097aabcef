using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;
using Syveza.Tests.Shared;
using SyveZa.BatchFlow4.Controls.Export;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    /// <summary>Creditors area: the export of an invoice, against the server stand-in with fresh data.</summary>
    public class CreditorsAreaTests : SignedInTests
    {
        // The invoice's row of the list, handed to the export as the list's Save hands the selected rows; the saved PDF.
        UglyToad.PdfPig.PdfDocument Save(string docId)
        {
            using (var form = new Form { ShowInTaskbar = false })
            {
                var list = new UltraGrid();
                form.Controls.Add(list);
                form.Show();
                list.DataSource = _session.Invoices.GetItemRowById(new Guid("88888888-0000-0000-0000-00000000" + docId)).Table;
                using (var export = new frmExport("Save?", "Save", new[] { list.Rows[0] }, false, true))
                {
                    export.Shown += (s, e) => Ui.Get<Button>(export, "Button_OK").PerformClick();
                    using (var answer = new Timer { Interval = 50 })
                    {
                        // A conversion warning waits for the user: it is closed (the page is then missing).
                        answer.Tick += (s, e) => Application.OpenForms.Cast<Form>().Where(f => f.Modal && f != export).ToList().ForEach(f => f.Close());
                        answer.Start();
                        Assert.Equal(DialogResult.OK, export.ShowDialog());
                    }
                    Assert.False(export.ExportToZIP);
                    var saved = new MemoryStream();
                    export.Result.SaveToStream(saved);
                    return UglyToad.PdfPig.PdfDocument.Open(saved.ToArray());
                }
            }
        }

        [Fact]
        public void TheSavedPdfHoldsTheInvoicesHtmlSpecification()
        {
            using (var pdf = Save("1005"))
            {
                string text = string.Join(" ", pdf.GetPages().SelectMany(p => p.GetWords()).Select(w => w.Text));
                Assert.Contains("Specification of invoice 9920", text);
                Assert.Contains("Total DKK 1,240.00", text);
            }
        }

        [Fact]
        public void TheSavedPdfOfAnImageInvoiceHoldsItsImagePage()
        {
            // 1006's document is a PNG, read from the cache by its "\" path.
            using (var pdf = Save("1006"))
                Assert.Single(pdf.GetPages(), p => p.GetImages().Any());
        }

        [Fact]
        public void TheExportDialogKeepsItsButtonsOnTheScreen()
        {
            // The dialog as the list's Save opens it; each caption it sets lays it out once more, and so does one more pass here.
            using (var export = new frmExport("Save?", "Save", new UltraGridRow[0], false, true))
            {
                export.Show();
                int height = export.Height;
                export.PerformLayout();
                Assert.Equal(height, export.Height);
                foreach (var button in new[] { Ui.Get<Button>(export, "Button_OK"), Ui.Get<Button>(export, "Button_Cancel") })
                    Assert.True(Screen.FromControl(export).WorkingArea.Contains(button.RectangleToScreen(button.ClientRectangle)));
            }
        }
    }
}
