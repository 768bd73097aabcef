/*
 * Tests the accounting-template editor form, the search list and the invoice's template combo,
 * each test on fresh server data with the session signed in. Templates are saved through
 * AccountingTemplatesClass and read back through its Items. The forms are built and shown
 * directly, and driven through the Ui helpers: Get reaches private controls, Raise sends keys and
 * events, and Dialogs and Answer handle the modal forms that a step opens.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Syveza.Tests.Shared;
using static Syveza.Tests.Shared.Ui;
using Xunit;
using AccountingTemplateEntity = Syveza.Entities.AccountingTemplate;
using AccountingTemplatesClass = global::BFOnline.AccountingTemplate.Library.AccountingTemplatesClass;

namespace SyveZa.BFOnline.AccountingTemplate.Tests
{
    /// <summary>The accounting-template editor, list and combo against the server stand-in, fresh data for each test.</summary>
    public class TemplateEditorTests : SignedInTests
    {
        /// <summary>
        /// The day offsets are counted from today: (-1, 1) gives a template valid today, and (-10,
        /// -1) gives one that ended yesterday. The amount is always 100 and the creditor name is
        /// always "Vendor".
        /// </summary>
        private void Store(string name, string vendor, bool active, int startDays, int endDays)
        {
            new AccountingTemplatesClass(_session, false).Save(new AccountingTemplateEntity(ref _session)
            {
                Name = name, CreditorNumber = vendor, CreditorName = "Vendor", Amount = 100, Active = active,
                StartDate = DateTime.Today.AddDays(startDays), EndDate = DateTime.Today.AddDays(endDays),
            });
        }

        [Fact]
        public void AnEditedTemplateAsksBeforeClosingAndSavesItsHeaderOnCtrlS()
        {
            var form = new frmAccountingTemplate();
            form.Initialize(new AccountingTemplateEntity(ref _session) { Name = "Rent", CreditorNumber = "5001" });
            form.Show();
            var control = Get<ctrlAccountingTemplate>(form, "ctlAccTemplate");
            Assert.False(control.ChangesMade());
            // Non-numeric text in the amount box does not count as a change, and the amount is
            // later saved as 0, so that text is not kept.
            Get<TextBox>(control, "txtAmount").Text = "abc";
            Assert.False(control.ChangesMade());

            Get<TextBox>(control, "txtName").Text = "Rent 2";
            Assert.True(control.ChangesMade());
            // Escape with an unsaved name change opens exactly one modal dialog, titled with the
            // changes-made caption. Dialogs cancels it, so the form stays open and nothing is
            // saved yet.
            Assert.Contains(_session.Translate.GetText("TEMPLATE_CHANGES_MADE_CAPTION"), Assert.Single(Dialogs(() => Raise(form, "OnKeyDown", new KeyEventArgs(Keys.Escape)))));
            Assert.True(form.Visible);
            Assert.Empty(new AccountingTemplatesClass(_session, false).Items());

            // Ctrl+S saves the template and closes the form.
            Raise(form, "OnKeyDown", new KeyEventArgs(Keys.Control | Keys.S));
            var saved = Assert.Single(new AccountingTemplatesClass(_session, false).Items());
            Assert.Equal("Rent 2", saved.Name);
            Assert.Equal(0, saved.Amount);
            Assert.False(form.Visible);
        }

        [Fact]
        public void TheBookingTemplateStaysWhileTheCreditorStaysAndIsUnlinkedWhenAnotherIsChosen()
        {
            // Adds a public custom-list template for creditor 5001, made from the lines of invoice
            // 1001, and links it as the booking template of the saved accounting template.
            var kontering = _session.ApiClient.GetListProfileByName("Kontering");
            var lines = _session.ApiClient.CustomList_Template_Add(new Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader { Name = "Kontorland lines", IsPublic = true, Profile = kontering.Id, VendorNo = "5001" },
                new Guid("88888888-0000-0000-0000-000000001001"));
            new AccountingTemplatesClass(_session, false).Save(new AccountingTemplateEntity(ref _session) { Name = "Office", CreditorNumber = "5001", CreditorName = "Kontorland A/S", Active = true, AccountingTemplateId = lines.Id });
            var form = new frmAccountingTemplate();
            form.Initialize(Assert.Single(new AccountingTemplatesClass(_session, false).Items()));
            form.Show();
            var control = Get<ctrlAccountingTemplate>(form, "ctlAccTemplate");

            // Passing through the creditor number unchanged keeps the booking template.
            Raise(Get<TextBox>(control, "txtCredNo"), "OnLeave", EventArgs.Empty);
            // Leaving the creditor box without changing it keeps the linked booking template and
            // marks no change.
            Assert.Equal("Kontorland lines", Get<DevExpress.XtraEditors.TextEdit>(control, "txtAccTemplate").Text);
            Assert.False(control.ChangesMade());

            // Choosing creditor 5002 and saving leaves the template with an empty
            // AccountingTemplateId, so a booking template made for 5001 does not follow the
            // template to another creditor.
            control.SetCreditor(new global::BFOnline.Creditor.Creditors(_session).GetByNumber("5002"));
            Raise(form, "OnKeyDown", new KeyEventArgs(Keys.Control | Keys.S));
            Assert.Equal(Guid.Empty, Assert.Single(new AccountingTemplatesClass(_session, false).Items()).AccountingTemplateId);
        }

        [Fact]
        public void TheInvoicesTabOfATemplateListsTheInvoicesThatUseIt()
        {
            Store("Paper", "5003", true, -1, 1);
            var template = Assert.Single(new AccountingTemplatesClass(_session, false).Items());
            var invoice = _session.Invoices.GetItemRow(new Guid("88888888-0000-0000-0000-000000001005"));
            // Invoice 1005 is linked to the template through its TemplateId column before the
            // editor opens.
            invoice["TemplateId"] = template.id;
            _session.Invoices.SaveRow(invoice);

            var form = new frmAccountingTemplate();
            form.Initialize(template);
            form.Show();
            var control = Get<ctrlAccountingTemplate>(form, "ctlAccTemplate");
            // Selecting the Invoices tab fills the grid with the linked invoice (DocId 1005), and
            // the id column stays hidden.
            control.MyTab.SelectedTab = control.TabInvoices;
            Assert.Equal(new object[] { 1005 }, control.dg.Rows.Cast<DataGridViewRow>().Select(r => r.Cells["DocId"].Value));
            Assert.False(control.dg.Columns["id"].Visible);
            form.Dispose();
        }

        [Fact]
        public void TheSearchListShowsTheActiveTemplatesAndHandsOverTheChosenOne()
        {
            // Of these three templates, only Rent is valid today for vendor V1: Old rent ended
            // yesterday and Power belongs to V2. The grid therefore shows one row.
            Store("Rent", "V1", true, -1, 1);
            Store("Old rent", "V1", true, -10, -1);
            Store("Power", "V2", true, -1, 1);
            var form = new frmAccountingTemplates();
            form.Initialize(true, "V1");
            form.Show();
            var grid = Get<DevExpress.XtraGrid.Views.Grid.GridView>(form.templates, "gridView1");
            Assert.Equal(1, grid.RowCount);

            // Calls the grid's private key handler with Return, as Enter on the focused row does;
            // this sets DialogResult to OK and hands over the row as SelectedTemplate.
            typeof(ctrlAccountingTemplates).GetMethod("gridView1_KeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form.templates, new object[] { grid, new KeyEventArgs(Keys.Return) });
            Assert.Equal(DialogResult.OK, form.DialogResult);
            Assert.Equal("Rent", form.SelectedTemplate.Name);
        }

        [Fact]
        public void TheTemplateComboOffersABlankAndTheValidTemplatesOfTheInvoiceCreditor()
        {
            Store("Rent", "5001", true, -1, 1);
            Store("Inactive", "5001", false, -1, 1);
            Store("Power", "5002", true, -1, 1);
            _session.Invoices.CurrentRow = _session.Invoices.GetItemRow(new Guid("88888888-0000-0000-0000-000000001004"));
            var combo = new ctrlCBOAccountingTemplate();
            combo.Initialize();
            combo.LoadTemplates(Syveza.Enumerations.CollectionLoadOption.ForceReload);

            // A blank entry comes first, followed only by the active templates valid today for the
            // invoice's creditor. Inactive is left out because it is not active, and Power because
            // it belongs to 5002. With nothing chosen, SelectedId is Guid.Empty.
            Assert.Equal(new[] { "", "Rent" }, combo.CboTemplate.Items.Cast<Infragistics.Win.ValueListItem>().Select(i => ((AccountingTemplateEntity)i.DataValue).Name));
            Assert.Equal(Guid.Empty, combo.SelectedId);
        }

        [Fact]
        public void TheTemplateComboReadsTheTemplatesAgainAfterEachClearOfAllCaches()
        {
            var combo = new ctrlCBOAccountingTemplate();
            combo.Initialize();
            // The combo is initialized again after each cache clear, and the template is stored
            // only after the last clear. Rent must still appear after the final Initialize, so a
            // list read before a clear is not reused.
            _session.Invoices.ClearAllCache();   // a company closed
            combo.Initialize();
            _session.Invoices.ClearAllCache();   // and the next one
            Store("Rent", "5001", true, -1, 1);
            _session.Invoices.CurrentRow = _session.Invoices.GetItemRow(new Guid("88888888-0000-0000-0000-000000001004"));
            combo.Initialize();

            Assert.Contains("Rent", combo.CboTemplate.Items.Cast<Infragistics.Win.ValueListItem>().Select(i => ((AccountingTemplateEntity)i.DataValue).Name));
        }

        [Fact]
        public void ATemplateChosenInTheSearchListIsHandedOnByTheCombo()
        {
            Store("Rent", "5001", true, -1, 1);
            _session.Invoices.CurrentRow = _session.Invoices.GetItemRow(new Guid("88888888-0000-0000-0000-000000001004"));
            using (var form = new Form())
            {
                var combo = new ctrlCBOAccountingTemplate();
                form.Controls.Add(combo);
                combo.Initialize();
                combo.LoadTemplates(Syveza.Enumerations.CollectionLoadOption.ForceReload);
                combo.ShowButtons = true;   // as the invoice's template field shows them
                form.Show();
                string chosen = null;
                combo.SelectedChanged += item => chosen = item.Name;

                // Clicking the template button opens the modal search list; Answer presses Return
                // in its grid once it appears. The combo then raises SelectedChanged with Rent and
                // selects it.
                Answer<frmAccountingTemplates>(search => typeof(ctrlAccountingTemplates).GetMethod("gridView1_KeyDown", BindingFlags.NonPublic | BindingFlags.Instance)
                    .Invoke(search.templates, new object[] { Get<DevExpress.XtraGrid.Views.Grid.GridView>(search.templates, "gridView1"), new KeyEventArgs(Keys.Return) }),
                    () => combo.btnTemplate.PerformClick());
                Assert.Equal("Rent", chosen);
                Assert.Equal("Rent", combo.SelectedItem.Name);
            }
        }
    }
}
