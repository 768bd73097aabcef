/*
 * Adds to CreditorJobTests the tests that open one creditor's editor by id. They cover its
 * invoices tab, a new creditor added from the list, split relations and the custom field, and they
 * share the session and OpenList. Results are checked on the server through the session after the
 * form is disposed. The relation, invoice and custom-field values come from the session's fresh
 * data.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Grid;
using Syveza.Tests.Shared;
using Xunit;

namespace BFOnline.Creditor.Tests
{
    /// <summary>
    /// The creditor editor's tabs, a new creditor, split relations and custom data, against
    /// the server stand-in with fresh data (Kontorland, 5001, splits its invoices).
    /// </summary>
    public partial class CreditorJobTests
    {
        /// <summary>
        /// This is the id the editor is opened with; its number is 5001.
        /// </summary>
        static readonly Guid Kontorland = new Guid("77777777-0000-0000-0000-000000005001");

        /// <summary>
        /// Returns the editor control named "Cred" inside the form.
        /// </summary>
        static CreditorControl Editor(CreditorForm form) => Ui.Get<CreditorControl>(form, "Cred");

        /// <summary>Kontorland in the creditor editor, shown.</summary>
        static CreditorForm Open()
        {
            var form = new CreditorForm();
            form.Initialize(Kontorland);
            form.Show();
            return form;
        }

        [Fact]
        public void TheInvoicesTabListsTheCreditorsInvoices()
        {
            using (var form = Open())
            {
                var cred = Editor(form);
                // The invoices tab is selected before its grid is read.
                Ui.Get<TabControl>(cred, "MyTab").SelectedTab = Ui.Get<TabPage>(cred, "TabInvoices");
                var dg = Ui.Get<DataGridView>(cred, "dg");
                // The invoices are listed with the highest DocId first.
                Assert.Equal(new[] { 1004, 1001, 1000 }, dg.Rows.Cast<DataGridViewRow>().Select(r => Convert.ToInt32(r.Cells["DocId"].Value)));
                Assert.False(dg.Columns["flowprofileid"].Visible);
            }
        }

        [Fact]
        public void ANewCreditorSavedWithoutACurrencyTakesTheDefaultAndShowsAtOnceFoundByItsName()
        {
            using (var list = new CreditorsForm())
            {
                var creds = OpenList(list);
                var view = Ui.Get<GridView>(creds, "gridView1");
                // BtnAdd opens an empty editor. Only the name and number are filled before OK, so
                // no currency is set.
                Ui.Answer<CreditorForm>(editor =>
                {
                    Ui.Get<TextBox>(Editor(editor), "txtName").Text = "Fjeldet Transport A/S";
                    Ui.Get<TextBox>(Editor(editor), "txtNo").Text = "5006";
                    Ui.Get<Button>(Editor(editor), "btnOK").PerformClick();
                }, Ui.Get<ToolStripButton>(creds, "BtnAdd").PerformClick);

                // The list then shows a single row, the new creditor.
                Assert.Equal(1, view.RowCount);
                Assert.Equal("Fjeldet Transport A/S", view.GetRowCellValue(0, "Name"));
                // The currency left empty is stored as DKK.
                Assert.Equal("DKK", _session.ApiClient.GetCreditorByNumber("5006").CurrencyCode);
            }
        }

        [Fact]
        public void SplitRelationsAreListedCreatedOnceAndDeletedAndTheSplitInvoicesListed()
        {
            using (var form = Open())
            {
                var cred = Editor(form);
                var splits = Ui.Get<ListView>(cred, "SplitList_Kreditor");
                Assert.Equal(new[] { "AAR", "CPH" }, splits.Items.Cast<ListViewItem>().Select(i => i.SubItems[2].Text));

                // AAR is already related, so adding it gives one dialog. ODE is new and goes
                // through silently.
                foreach (var id in new[] { "AAR", "ODE" })
                    using (var add = new AddSplitRelationCreditorForm(Guid.Empty, cred, ""))
                    {
                        add.Show();
                        add.UserCombo.Text = "Bo Holm";
                        add.FlowCombo.Text = "Standard";
                        add.SplitTextBox.Text = id;
                        Assert.Equal(id == "AAR" ? 1 : 0, Ui.Dialogs(add.AddBtn.PerformClick).Count);
                    }
                Assert.Equal(new[] { "AAR", "CPH", "ODE" }, splits.Items.Cast<ListViewItem>().Select(i => i.SubItems[2].Text));

                // SubItems[3] holds the relation's id. Row 1, CPH, is deleted through the users
                // service, and LoadSplits re-reads the list.
                _session.Users.deleteSplitRelation(new Guid(splits.Items[1].SubItems[3].Text));
                cred.LoadSplits();
                Assert.Equal(new[] { "AAR", "ODE" }, splits.Items.Cast<ListViewItem>().Select(i => i.SubItems[2].Text));
            }
            // The split invoice list is read after the form is disposed.
            var parts = _session.Invoices.GetAllSplitInvoices().Tables[0].Rows.Cast<DataRow>();
            // Column 0 of each part holds its DocId: 1001 and 1004.
            Assert.Equal(new object[] { 1001, 1004 }, parts.Select(r => (object)Convert.ToInt32(r[0])));
            // Column 4 holds the id of the invoice each part was split from, and for both parts
            // that invoice is DocId 1000.
            Assert.All(parts, r => Assert.Equal(1000, Convert.ToInt32(_session.Invoices.GetItemRowById((Guid)r[4])["DocId"])));
        }

        [Fact]
        public void TheCustomFieldShowsTheStoredValueAndItsEditIsSaved()
        {
            using (var form = new CreditorForm())
            {
                form.Initialize(Kontorland);
                var cred = Editor(form);
                // The form is never shown. The field's single text box is taken from the private
                // _boxes list of the customFields control.
                var box = Ui.Get<List<TextBox>>(Ui.Get<Control>(cred, "customFields"), "_boxes").Single();
                Assert.Equal("K-88412", box.Text);
                box.Text = "K-90001";
                Assert.True(cred.Save());
            }
            // The edit is read back from the server after the form is disposed.
            Assert.Equal("K-90001", _session.ApiClient.GetCustomVendorData("5001").Single().Value);
        }

        [Fact]
        public void TheCustomFieldIsSavedUnderTheCreditorsNewNumber()
        {
            using (var form = new CreditorForm())
            {
                form.Initialize(Kontorland);
                var cred = Editor(form);
                // Only the number changes, and the custom value stays as loaded.
                Ui.Get<TextBox>(cred, "txtNo").Text = "5099";
                Assert.True(cred.Save());
            }
            // The stored custom value moves to 5099 unchanged.
            Assert.Equal("K-88412", _session.ApiClient.GetCustomVendorData("5099").Single().Value);
        }
    }
}
