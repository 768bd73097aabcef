/*
 * Opens tools screens against fresh data for each test and checks what each one shows and what the
 * server keeps afterwards, reading that back through the API client or through SQL run with
 * Invoices.GetListByQuery. Several tests first change rows or drop a table to make the server
 * refuse or fail. A clicked button that shows message boxes blocks until they close, so
 * AnsweringOk runs it while a 50 ms WinForms timer sets DialogResult on each modal form. Invoice
 * and FlowStatus turn a four-digit document number into an item id and read that item's flow
 * status.
 */
using System;
using System.Data;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Syveza;
using Syveza.Tests.Shared;
using Infragistics.Win.UltraWinGrid;
using SyveZa.BatchFlow4.Controls.CustomerInformation.Forms;
using SyveZa.BatchFlow4.Controls.NovemberFirst.Controls;
using SyveZa.BatchFlow4.Controls.NovemberFirst.Forms;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    /// <summary>
    /// The tools area's screens of this part as 012's menus open them (customer information, Pleo upload,
    /// NovemberFirst payments and administration, cloud storage), against the server stand-in with fresh data.
    /// </summary>
    public class ToolsJobTests : SignedInTests
    {
        /// <summary>
        /// Single throws unless the form holds exactly one PropertyGrid; the edited object is the
        /// one that grid displays.
        /// </summary>
        static CustomerAddress Address(frmCustomerInformation form) =>
            (CustomerAddress)form.Controls.OfType<PropertyGrid>().Single().SelectedObject;

        [Fact]
        public void CustomerInformationShowsTheCompanysAddressAndKeepsTheEdit()
        {
            using (var form = new frmCustomerInformation())
            {
                form.Show();
                // The address is edited through the object the grid shows, and OK then saves it.
                var address = Address(form);
                Assert.Equal("Strandvejen 12", address.Street1);
                Assert.Equal("DK", address.CountryCode);
                address.Street1 = "Havnegade 7";
                address.Town = "Aalborg";
                ((Button)form.AcceptButton).PerformClick();
            }
            // A new form reads the saved address back, and the unchanged ZipCode shows the edit
            // left the other fields alone.
            using (var again = new frmCustomerInformation())
            {
                again.Show();
                Assert.Equal("Havnegade 7", Address(again).Street1);
                Assert.Equal("Aalborg", Address(again).Town);
                Assert.Equal("2900", Address(again).ZipCode);
            }
        }

        [Fact]
        public void PleoKeepsAZippedExportAndRefusesAnyOtherFile()
        {
            var zip = new MemoryStream();
            // leaveOpen is true, so disposing the archive finishes the zip while the memory stream
            // stays readable.
            using (var archive = new ZipArchive(zip, ZipArchiveMode.Create, true))
            using (var csv = new StreamWriter(archive.CreateEntry("expenses.csv").Open()))
                csv.Write("Date,Merchant,Amount,Currency\n2026-12-01,Taxa 4x35,245.00,DKK\n");

            Assert.Equal("PLEO_UPLOAD_SUCCESS", _session.ApiClient.PleoUploadFile(zip.ToArray(), "pleo-dec.zip"));
            // Plain CSV bytes are refused even under a .zip name; the returned key is translated
            // to check the message.
            var refused = _session.ApiClient.PleoUploadFile(Encoding.UTF8.GetBytes("Date,Merchant,Amount"), "expenses.zip");
            Assert.Equal("The file is not a zipped Pleo export.", _session.Translate.GetText(refused));

            // Only the accepted upload is stored, under the login of the signed-in user.
            var kept = _session.Invoices.GetListByQuery("SELECT FileName, Entries, UserLogin FROM PleoUploads").Tables[0];
            var row = Assert.Single(kept.Rows.Cast<DataRow>());
            Assert.Equal("pleo-dec.zip", row["FileName"]);
            Assert.Equal(1, Convert.ToInt32(row["Entries"]));
            Assert.Equal("anna@nordlys.example", row["UserLogin"]);
        }
    
        /// <summary>
        /// The number fills the last four digits of the id, so 1001 gives …000000001001; only
        /// four-digit numbers produce a valid Guid.
        /// </summary>
        static Guid Invoice(int docId) => new Guid("88888888-0000-0000-0000-00000000" + docId);

        /// <summary>
        /// Convert.ToInt32 reads the boxed FlowStatus column whatever its numeric type is.
        /// </summary>
        int FlowStatus(int docId) => Convert.ToInt32(_session.Invoices.GetItemRowById(Invoice(docId))["FlowStatus"]);

        /// <summary>Runs act and answers OK to each message box it shows.</summary>
        static void AnsweringOk(Action act)
        {
            // This is the WinForms timer, which ticks on the UI thread while a modal box pumps
            // messages, so it can answer the box.
            var t = new Timer { Interval = 50 };
            t.Tick += (s, e) =>
            {
                // ToList takes a copy of the open forms before any of them is closed.
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList()) f.DialogResult = DialogResult.OK;
            };
            t.Start();
            // The timer is disposed even if act throws, so no stray timer answers boxes in later
            // steps.
            try { act(); } finally { t.Dispose(); }
        }

        [Fact]
        public void AnApprovedInvoiceSentToPaymentIsListedAndCancellingItDeletesThePaymentAtTheBank()
        {
            // The invoice list's "send to payment" (003 DocListControl.doSendToPayment): the bank makes no
            // payment for an invoice still in its approval flow, nor in a currency it does not pay out.
            Assert.False(_session.ApiClient.ReCreatePayment(Invoice(1001)));
            // GetListByQuery is used here to run an UPDATE that switches the currency away and
            // back.
            _session.Invoices.GetListByQuery("UPDATE Items SET CurrencyCode = 'USD' WHERE DocId = 1005");
            Assert.False(_session.ApiClient.ReCreatePayment(Invoice(1005)));
            _session.Invoices.GetListByQuery("UPDATE Items SET CurrencyCode = 'DKK' WHERE DocId = 1005");
            Assert.True(_session.ApiClient.ReCreatePayment(Invoice(1005)));

            using (var form = new frmPayments())
            {
                form.Show();
                var payments = form.Controls.OfType<ctrlPayments>().Single();
                var grid = Ui.Get<UltraGrid>(payments, "Grid_Payments");
                // Only 1005 got a payment, so the list has exactly one row.
                var row = Assert.Single(grid.Rows);
                Assert.Equal("9920", row.Cells["InvoiceNo"].Value);
                Assert.Equal(_session.Invoices.GetItemRowById(Invoice(1005))["Forfalds_dato"], row.Cells["Forfalds_Dato"].Value);
                Assert.Equal(1240m, Convert.ToDecimal(row.Cells["Belob"].Value));

                // Cancelling deletes the payment at the bank and removes the row from the grid.
                AnsweringOk(() => Ui.Get<ToolStripButton>(payments, "btnCancelSelected").PerformClick());
                Assert.Empty(grid.Rows);
            }
            // The invoice goes back to FlowAccepted, and a second delete fails because nothing is
            // left to delete.
            Assert.Equal((int)Syveza.FlowStatus.FlowAccepted, FlowStatus(1005));
            Assert.False(_session.ApiClient.DeletePayment(Invoice(1005)));
        }

        [Fact]
        public void CancellingAPaymentTheBankCannotDeleteKeepsTheInvoiceListedAsAPayment()
        {
            Assert.True(_session.ApiClient.ReCreatePayment(Invoice(1005)));
            // Dropping the table makes the bank-side delete fail.
            _session.Invoices.GetListByQuery("DROP TABLE srv.NovemberFirstPayments");
            using (var form = new frmPayments())
            {
                form.Show();
                var payments = form.Controls.OfType<ctrlPayments>().Single();
                AnsweringOk(() => Ui.Get<ToolStripButton>(payments, "btnCancelSelected").PerformClick());
                // The row stays listed, and the status stays at 14.
                Assert.Single(Ui.Get<UltraGrid>(payments, "Grid_Payments").Rows);
            }
            Assert.Equal(14, FlowStatus(1005));
        }

        [Fact]
        public void PayingTheSelectedPaymentsPaysThoseSelectedWhenTheRunStarted()
        {
            // Both invoices get the status the payment list shows, so two rows are listed.
            _session.Invoices.GetListByQuery("UPDATE Items SET FlowStatus = 14 WHERE DocId IN (1004, 1005)");
            using (var form = new frmPayments())
            {
                form.Show();
                var payments = form.Controls.OfType<ctrlPayments>().Single();
                var grid = Ui.Get<UltraGrid>(payments, "Grid_Payments");
                foreach (var row in grid.Rows) row.Selected = true;
                // The run keeps going after the click while the progress bar is visible.
                AnsweringOk(() => Ui.Get<ToolStripButton>(payments, "btnExecuteSelected").PerformClick());

                // The user picks one row while the run goes on.
                grid.Selected.Rows.Clear();
                grid.Rows[0].Selected = true;
                var bar = Ui.Get<ProgressBar>(payments, "progressBar1");
                // Messages are pumped for up to 30 seconds until the bar hides, which marks the
                // end of the run.
                for (var until = DateTime.Now.AddSeconds(30); bar.Visible && DateTime.Now < until; System.Threading.Thread.Sleep(20))
                    Application.DoEvents();
                Assert.False(bar.Visible);
            }
            foreach (int docId in new[] { 1004, 1005 })
                Assert.Equal(DateTime.Today, ((DateTime)_session.Invoices.GetItemRowById(Invoice(docId))["PaymentDate"]).Date);
        }

        [Fact]
        public void NovemberFirstAdministrationOffersTheLedgerAccountsAndKeepsTheChosenOnes()
        {
            using (var form = new frmNovemberFirstAdministration())
            {
                form.Show();
                var admin = form.Controls.OfType<ctrlNovemberFirstAdministration>().Single();
                var account = Ui.Get<UltraCombo>(admin, "cboAccount");
                // Each item reads as the account number followed by its name.
                Assert.Contains("5910 Bank, NovemberFirst", account.Items.Cast<object>().Select(i => i.ToString()));
                account.Value = "5910";
                Ui.Get<UltraCombo>(admin, "cboFeeAccount").Value = "7220";
                Ui.Get<UltraCombo>(admin, "cboExchangeDifferenceAccount").Value = "7240";
                // The value is typed with surrounding spaces, and the check below expects it
                // stored trimmed.
                Ui.Get<Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit>(admin, "txtSenderBankAccount").Value = " DK5000400440116243 ";
                ((Button)form.AcceptButton).PerformClick();
            }
            // The cache is cleared so that the values read below come from the server, not from
            // memory.
            _session.Configuration.ClearCache();
            using (var again = new frmNovemberFirstAdministration())
            {
                again.Show();
                var admin = again.Controls.OfType<ctrlNovemberFirstAdministration>().Single();
                Assert.Equal("5910 Bank, NovemberFirst", Ui.Get<UltraCombo>(admin, "cboAccount").Text);
                Assert.Equal("7220 Bank fees", Ui.Get<UltraCombo>(admin, "cboFeeAccount").Text);
                Assert.Equal("DK5000400440116243", _session.Configuration.GetKeyValue("NovemberFirst_SenderBankAccount"));
            }
        }

        [Fact]
        public void NovemberFirstAdministrationOpensForACompanyWithNoLedgerAccountsYet()
        {
            // With no accounts the form must still open, with an empty account combo.
            _session.Invoices.ExecuteSQL("DELETE FROM Accounts");
            using (var form = new frmNovemberFirstAdministration())
            {
                form.Show();
                var admin = form.Controls.OfType<ctrlNovemberFirstAdministration>().Single();
                Assert.Empty(Ui.Get<UltraCombo>(admin, "cboAccount").Items);
            }
        }

        [Fact]
        public void NovemberFirstAdministrationStoresThePaymentFlowAndReadsItBack()
        {
            string[] approvers;
            using (var form = new frmNovemberFirstAdministration())
            {
                form.Show();
                var admin = form.Controls.OfType<ctrlNovemberFirstAdministration>().Single();
                var group = Ui.Get<ListView>(admin, "lwPaymentApprovers");
                // The tooltips hold the logins that are later compared with the profile's users.
                approvers = group.Items.Cast<ListViewItem>().Select(i => i.ToolTipText).ToArray();
                foreach (ListViewItem item in group.Items) item.Selected = true;
                Ui.Get<Button>(admin, "btnAdd").PerformClick();
                // Two of the moved users are required to approve a payment.
                Ui.Get<NumericUpDown>(admin, "nudNumberOfApprovers").Value = 2;
                ((Button)form.AcceptButton).PerformClick();
            }
            var flow = _session.Flow.GetPaymentFlowProfile();
            Assert.Equal(StepFlowProfileType.PaymentFlow, flow.StepFlowProfileType);
            Assert.Equal(approvers, flow.Users.Select(u => u.User.login));

            // Reopened, it shows the stored flow; a user taken out of it is deleted from the profile.
            using (var again = new frmNovemberFirstAdministration())
            {
                again.Show();
                var admin = again.Controls.OfType<ctrlNovemberFirstAdministration>().Single();
                var users = Ui.Get<ListView>(admin, "lwPaymentFlowUsers");
                Assert.Equal(approvers, users.Items.Cast<ListViewItem>().Select(i => i.ToolTipText));
                Assert.Equal(2, Ui.Get<NumericUpDown>(admin, "nudNumberOfApprovers").Value);
                users.Items[0].Selected = true;
                Ui.Get<Button>(admin, "btnRemove").PerformClick();
                ((Button)again.AcceptButton).PerformClick();
            }
            // Removing the first user and saving deletes that user from the stored profile.
            Assert.Equal(approvers.Skip(1), _session.Flow.GetPaymentFlowProfile().Users.Select(u => u.User.login));
        }

        [Fact]
        public void CloudStorageListsTheWaitingExpensesAndAttachesTheChosenOneToTheInvoiceShown()
        {
            // The form attaches the chosen expense to the session's current invoice row.
            _session.Invoices.CurrentRow = _session.Invoices.GetItemRow(Invoice(1001));
            using (var form = new Travel.frmCloudStorage())
            {
                Assert.True(form.Init());
                form.Show();
                var expenses = form.Controls.OfType<DataGridView>().Single();
                // Two expenses are waiting before anything is attached.
                Assert.Equal(2, expenses.Rows.Count);
                expenses.ClearSelection();
                expenses.Rows[0].Selected = true;
                ((Button)form.AcceptButton).PerformClick();
            }
            // One expense is left waiting; the chosen one is marked as transferred with the
            // invoice's id.
            Assert.Equal("Parking, Aarhus", Assert.Single(_session.ApiClient.GetExpenses()).Description);
            var attached = _session.Invoices.GetListByQuery("SELECT Description, ItemId FROM Expenses WHERE Transfered = 1").Tables[0];
            Assert.Equal(Invoice(1001), (Guid)Assert.Single(attached.Rows.Cast<DataRow>())["ItemId"]);
        }
    }
}
