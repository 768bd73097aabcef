using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Syveza;
using Syveza.Tests.Shared;
using static Syveza.Tests.Shared.Ui;
using Xunit;
using AccountingTemplateEntity = Syveza.Entities.AccountingTemplate;

namespace SyveZa.BFOnline.AccountingTemplate.Tests
{
    public class TemplateEditorTests
    {
        private static readonly string[] Columns = { "id", "Created", "Name", "CreditorNumber", "CreditorName", "Amount", "FlowProfileId", "AutoApprove", "StartDate", "EndDate", "Private", "AccountingTemplate", "Active", "CreatedBy", "OnlyLineCopy" };
        private readonly FakeApi Api = FakeApi.Instance;
        private readonly Session S;

        public TemplateEditorTests()
        {
            S = FakeApi.SignIn();
            Api.Answers.Clear();
            Api.Json.Clear();
            lock (Api.Bodies) Api.Bodies.Clear();
            S.AccessControl.ClearCache();
            S.Configuration.ClearCache();
            Api.Answers["p_GetUserPermissions"] = FakeApi.Table(new[] { "SecurityCreate", "SecurityDelete", "SecurityExecute", "SecurityRead", "SecurityWrite", "KeyValue", "ObjectId" },
                new object[] { "1", "1", "1", "1", "1", "TEMPLATES", DBNull.Value });
        }

        private static object[] Row(string name, string vendor, bool active, int startDays, int endDays)
        {
            return new object[] { Guid.NewGuid().ToString(), DBNull.Value, name, vendor, "Vendor", "100", DBNull.Value, "False",
                DateTime.Today.AddDays(startDays).ToString("s"), DateTime.Today.AddDays(endDays).ToString("s"), "False", DBNull.Value, active.ToString(), "tester", "False" };
        }

        [Fact]
        public void AnEditedTemplateAsksBeforeClosingAndSavesItsHeaderOnCtrlS()
        {
            var form = new frmAccountingTemplate();
            form.Initialize(new AccountingTemplateEntity(ref SharedSession.Session) { Name = "Rent", CreditorNumber = "V1" });
            form.Show();
            var control = Get<ctrlAccountingTemplate>(form, "ctlAccTemplate");
            Assert.False(control.ChangesMade());
            Get<TextBox>(control, "txtAmount").Text = "abc";
            Assert.False(control.ChangesMade());

            Get<TextBox>(control, "txtName").Text = "Rent 2";
            Assert.True(control.ChangesMade());
            Assert.Contains("TEMPLATE_CHANGES_MADE_CAPTION", Assert.Single(Dialogs(() => Raise(form, "OnKeyDown", new KeyEventArgs(Keys.Escape)))));
            Assert.True(form.Visible);
            Assert.Empty(Api.Calls("p_templates_updateV3"));

            Raise(form, "OnKeyDown", new KeyEventArgs(Keys.Control | Keys.S));
            var sent = Api.Calls("p_templates_updateV3").Single()["Parameters"].ToDictionary(p => p["parameterName"].ToString(), p => p["Value"]);
            Assert.Equal("Rent 2", sent["@Name"].ToString());
            Assert.Equal(0, (double)sent["@Amount"]);
            Assert.False(form.Visible);
        }

        [Fact]
        public void TheSearchListShowsTheActiveTemplatesAndHandsOverTheChosenOne()
        {
            Api.Answers["p_templates_get"] = FakeApi.Table(Columns, Row("Rent", "V1", true, -1, 1), Row("Old rent", "V1", true, -10, -1), Row("Power", "V2", true, -1, 1));
            var form = new frmAccountingTemplates();
            form.Initialize(true, "V1");
            form.Show();
            var grid = Get<DevExpress.XtraGrid.Views.Grid.GridView>(form.templates, "gridView1");
            Assert.Equal(1, grid.RowCount);

            typeof(ctrlAccountingTemplates).GetMethod("gridView1_KeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form.templates, new object[] { grid, new KeyEventArgs(Keys.Return) });
            Assert.Equal(DialogResult.OK, form.DialogResult);
            Assert.Equal("Rent", form.SelectedTemplate.Name);
        }

        [Fact]
        public void TheTemplateComboOffersABlankAndTheValidTemplatesOfTheInvoiceCreditor()
        {
            Api.Answers["p_templates_get"] = FakeApi.Table(Columns, Row("Rent", "v1", true, -1, 1), Row("Inactive", "V1", false, -1, 1), Row("Power", "V2", true, -1, 1));
            var invoice = new DataTable();
            invoice.Columns.Add("KreditorNo");
            invoice.Rows.Add("V1");
            S.Invoices.CurrentRow = invoice.Rows[0];
            var combo = new ctrlCBOAccountingTemplate();
            combo.Initialize();
            combo.LoadTemplates(Syveza.Enumerations.CollectionLoadOption.ForceReload);

            Assert.Equal(new[] { "", "Rent" }, combo.CboTemplate.Items.Cast<Infragistics.Win.ValueListItem>().Select(i => ((AccountingTemplateEntity)i.DataValue).Name));
            Assert.Equal(Guid.Empty, combo.SelectedId);
        }
    }
}
