using System;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Syveza.Tests.Shared;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using SyveZa.BatchFlow4.Controls.CustomList;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    /// <summary>
    /// The accounting lines ("Kontering") of an invoice in ctrlCustomList, against the server stand-in
    /// with fresh data, set up as the invoice workspace does when it shows the invoice.
    /// </summary>
    public abstract class AccountingPaneTests : SignedInTests
    {
        protected readonly Guid Invoice;
        protected readonly Form _form = new Form { ShowInTaskbar = false, Size = new Size(900, 400) };
        protected readonly ctrlCustomList _lines = new ctrlCustomList { Dock = DockStyle.Fill };

        protected AccountingPaneTests(Guid invoice)
        {
            Invoice = invoice;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("da-DK");

            // The inbox is open and the invoice shown; the accounting pane gets the invoice.
            var inbox = _session.TreeMenuItems.Item(new Guid("55555555-0000-0000-0000-000000000001"));
            _session.AccessControl.SecurityContext = inbox.Id;
            _session.Invoices.TreeMenuClick(inbox);
            _session.Invoices.CurrentRow = _session.Invoices.GetItemRow(Invoice);
            _form.Controls.Add(_lines);
            _form.Show();
            _lines.Initialize(_session, (string[])null);
            _lines.Item = Invoice;
            Application.DoEvents();
        }

        public override void Dispose()
        {
            // The list sums its lines on a thread that hands back to the screen: let it end first.
            for (int i = 0; i < 10; i++) { Application.DoEvents(); Thread.Sleep(20); }
            _form.Dispose();
            base.Dispose();
        }

        protected GridView View => Ui.Get<GridView>(_lines, "gridView1");

        protected DataRow[] SavedLines() => _session.ApiClient.GetCustomListLines(Invoice, "Kontering").Tables[0].Rows.Cast<DataRow>().ToArray();

        /// <summary>Types the value into the focused row's cell of the column, as the user does (in this pane's list unless another view is given).</summary>
        protected void Type(string column, string value, GridView view = null)
        {
            view = view ?? View;
            view.FocusedColumn = view.Columns[column];
            view.ShowEditor();
            // The list keeps the editor closed once when the new item row gets the focus.
            if (view.ActiveEditor == null) view.ShowEditor();
            view.ActiveEditor.EditValue = value;
            view.ActiveEditor.IsModified = true;
        }
    }

    /// <summary>
    /// The accounting lines of invoice 1002, and the invoice's fields as the export writes them.
    /// </summary>
    public class AccountingJobTests : AccountingPaneTests
    {
        public AccountingJobTests() : base(new Guid("88888888-0000-0000-0000-000000001002"))
        {
        }

        /// <summary>Types a new line into the new item row, cell by cell, and saves it.</summary>
        void AddLine(string account, string amount, string text)
        {
            var view = View;
            view.AddNewRow();
            foreach (var (column, value) in new[] { ("account", account), ("amount", amount), ("text", text) })
            {
                Type(column, value);
                Assert.True(view.CloseEditor());
            }
            _lines.TrySave(false);
            Application.DoEvents();
        }

        [Fact]
        public void ALineTypedIntoTheListIsSaved()
        {
            AddLine("2750", "3480,50", "Electricity, March");
            var line = Assert.Single(SavedLines());
            Assert.Equal("2750", line["account"]);
            Assert.Equal(3480.50m, line["amount"]);
            Assert.Equal("Electricity, March", line["text"]);
        }

        [Fact]
        public void ATypedAccountFillsTheColumnOfTheLineItIsMappedTo()
        {
            // The seed maps the Account column to Text: the account's name.
            View.AddNewRow();
            Type("account", "2750");
            Assert.True(View.CloseEditor());
            Assert.Equal("Electricity and heating", View.GetFocusedRowCellValue("text"));
        }

        [Fact]
        public void ALineWithAnAccountOutsideTheChartIsRefused()
        {
            AddLine("9999", "100", "Unknown");
            Assert.Empty(SavedLines());
            Assert.True(View.HasColumnErrors);
        }

        [Fact]
        public void TheExportWritesTheInvoiceFieldsFormattedByTheirColumnType()
        {
            // The invoice's row of the list, as the list hands it to the export.
            var list = new Infragistics.Win.UltraWinGrid.UltraGrid();
            _form.Controls.Add(list);
            list.DataSource = _session.Invoices.CurrentRow.Table;
            var args = new object[] { list.Rows[0], null };
            Assert.True((bool)typeof(Export.frmExport).GetMethod("TryGetFields", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, args));

            var cells = (string[,])((Spire.Pdf.Tables.PdfTable)args[1]).DataSource;
            var fields = Enumerable.Range(1, cells.GetLength(0) - 1).ToDictionary(i => cells[i, 0], i => cells[i, 1]);
            Assert.Equal("1.002,00", fields["Doc. no."]);                                                  // NUMERIC
            Assert.Equal(((DateTime)_session.Invoices.CurrentRow["InvoiceDate"]).ToString("d"), fields["Invoice date"]);  // DATE
            Assert.Equal(_session.Translate.GetText("NO"), fields["Credit note"]);                        // BIT
            Assert.Equal("77812", fields["Invoice no."]);
            Assert.Equal("", fields["Note"]);                                                              // no value
        }
    }
}
