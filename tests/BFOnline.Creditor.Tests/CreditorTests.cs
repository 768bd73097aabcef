/*
 * Tests the creditor editor, the split-relation form, the list in search mode and the Creditors
 * service against FakeApi.Instance. Answers are registered there by stored-procedure name
 * (Api.Answers) or by API path (Api.Json), and the calls made are read back with Api.Calls.
 * Because the instance is shared, the constructor empties all of it and the session's caches
 * before registering the permissions, country codes, currency rates and configuration each test
 * needs. Tests then add their own answers before opening a form, since the form reads them while
 * it loads.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Newtonsoft.Json;
using Syveza;
using Syveza.BFOnline.Library.DTO;
using Syveza.Tests.Shared;
using static Syveza.Tests.Shared.Ui;
using Xunit;

namespace BFOnline.Creditor.Tests
{
    public class CreditorTests
    {
        /// <summary>
        /// This is the same shared instance for every test, which is why the constructor clears it.
        /// </summary>
        private readonly FakeApi Api = FakeApi.Instance;
        private readonly Session S;

        public CreditorTests()
        {
            S = FakeApi.SignIn();
            // Answers, JSON and recorded bodies left by an earlier test are removed first, so only
            // this test's calls are counted.
            Api.Answers.Clear();
            Api.Json.Clear();
            lock (Api.Bodies) Api.Bodies.Clear();
            S.AccessControl.ClearCache();
            S.Creditors.CachedItems = null;
            S.Creditors.ItemsHasLoaded = false;
            // Grants create, delete, execute, read and write on the CREDITORS and SPLITINVOISEVIEW
            // keys, with no object id.
            Api.Answers["p_GetUserPermissions"] = FakeApi.Table(new[] { "SecurityCreate", "SecurityDelete", "SecurityExecute", "SecurityRead", "SecurityWrite", "KeyValue", "ObjectId" },
                new object[] { "1", "1", "1", "1", "1", "CREDITORS", DBNull.Value },
                new object[] { "1", "1", "1", "1", "1", "SPLITINVOISEVIEW", DBNull.Value });
            Api.Json["Document/GetCountryCodes"] = "[{\"Code\":\"DK\"},{\"Code\":\"SE\"}]";
            Api.Answers["p_GetCurrencyRates"] = FakeApi.Table(new[] { "Code", "ExchangeRate", "Description" }, new object[] { "DKK", "100", "Kroner" });
            // With no pairs, the configuration holds only DefaultCurrency = DKK.
            Config();
        }

        /// <summary>
        /// keyValues is read as name, value pairs, and an odd count throws at keyValues[i + 1]. For
        /// example, Config("SPLIT_ALL_FLOWS", "0") gives two rows: DefaultCurrency = DKK and
        /// SPLIT_ALL_FLOWS = 0.
        /// </summary>
        private void Config(params string[] keyValues)
        {
            var rows = new List<object[]> { new object[] { "DefaultCurrency", "DKK" } };
            for (int i = 0; i < keyValues.Length; i += 2)
                rows.Add(new object[] { keyValues[i], keyValues[i + 1] });
            Api.Answers["p_Getconfiguration"] = FakeApi.Table(new[] { "keyname", "keyvalue" }, rows.ToArray());
            // The configuration cache is dropped so the next read sees the new table.
            S.Configuration.ClearCache();
        }

        private void Creditors(params CreditorInfo[] list)
        {
            // The list is serialized to JSON and returned for every Creditor/GetCreditors request
            // until it is replaced.
            Api.Json["Creditor/GetCreditors"] = JsonConvert.SerializeObject(list);
        }

        private CreditorControl Open(CreditorForm form, CreditorInfo cred)
        {
            // Initialize comes before Show, so the control is filled when the form appears.
            form.Initialize(cred);
            form.Show();
            return Get<CreditorControl>(form, "Cred");
        }

        private void UseSplit()
        {
            // The connection reports that invoice splitting is in use, which the split tab tests
            // need.
            Api.Answers["p_Customers_Get_Connection"] = FakeApi.Table(new[] { "UsesInvoiceSplit" }, new object[] { "true" });
        }

        [Fact]
        public void SaveNeedsANumberThatNoOtherCreditorHas()
        {
            Creditors(new CreditorInfo { id = Guid.NewGuid(), Name = "Other", CreditorNumber = "AB12" });
            var form = new CreditorForm();
            // The number is a single space.
            var control = Open(form, new CreditorInfo { Name = "New", CreditorNumber = " " });

            // A blank number fails the save with exactly one dialog, and its text contains
            // CREDITOR_ADD.
            Assert.Contains("CREDITOR_ADD", Assert.Single(Dialogs(() => Assert.False(control.Save()))));
            Get<TextBox>(control, "txtNo").Text = "ab12";
            // "ab12" clashes with the existing "AB12", so the check ignores case and fails with a
            // WARNING dialog.
            Assert.Contains("WARNING", Assert.Single(Dialogs(() => Assert.False(control.Save()))));
            // Neither failed save reached the update procedure.
            Assert.Empty(Api.Calls("p_Creditors_update6"));

            Get<TextBox>(control, "txtNo").Text = "AB13";
            // The payment days "3a" are not a number. The test expects them to be sent as -1.
            Get<TextBox>(control, "txtPay").Text = "3a";
            Raise(form, "OnKeyDown", new KeyEventArgs(Keys.Control | Keys.S));
            // Parameter names are trimmed before use as keys, because the test looks them up
            // without surrounding spaces.
            var sent = Api.Calls("p_Creditors_update6").Single()["Parameters"].ToDictionary(p => p["parameterName"].ToString().Trim(), p => p["Value"].ToString());
            Assert.Equal("AB13", sent["@CreditorNumber"]);
            Assert.Equal("-1", sent["@PaymentDays"]);
            // The creditor was opened without IsSplit, so SplitInvoice_Use goes as false, compared
            // ignoring case.
            Assert.Equal("False", sent["@SplitInvoice_Use"], ignoreCase: true);
            Assert.False(form.Visible);
        }

        [Fact]
        public void TheSplitTabListsTheFilledRelationsAndFollowsTheSplitTick()
        {
            UseSplit();
            var columns = new[] { "User", "Flow", "SplitId", "Id", "Account" };
            // The third row has an empty SplitId, while the second row's empty Account does not
            // keep it out of the list.
            Api.Answers["p_getSplitsByCreditorNo"] = FakeApi.Table(columns,
                new object[] { "Ann", "Flow A", "S1", Guid.NewGuid().ToString(), "4000" },
                new object[] { "Bob", "Flow B", "S2", Guid.NewGuid().ToString(), "" },
                new object[] { "Cat", "Flow C", "", Guid.NewGuid().ToString(), "4000" });
            var form = new CreditorForm();
            var control = Open(form, new CreditorInfo { id = Guid.NewGuid(), CreditorNumber = "V1", IsSplit = true });
            var list = Get<ListView>(control, "SplitList_Kreditor");
            var tabs = Get<TabControl>(control, "MyTab");
            var split = Get<TabPage>(control, "TabSplit");

            // SubItems[2] holds the split id, so only S1 and S2 are listed.
            Assert.Equal(new[] { "S1", "S2" }, list.Items.Cast<ListViewItem>().Select(i => i.SubItems[2].Text));
            // Neighbouring rows are drawn in different colours.
            Assert.NotEqual(list.Items[0].BackColor, list.Items[1].BackColor);
            // The creditor number goes as the first parameter of the split query.
            Assert.Equal("V1", Api.Calls("p_getSplitsByCreditorNo").Last()["Parameters"][0]["Value"].ToString());

            var tick = Get<CheckBox>(control, "IsSplitCheckBox");
            // The first click on the tick removes the split tab, and the second puts it back.
            Raise(tick, "OnClick", EventArgs.Empty);
            Assert.DoesNotContain(split, tabs.TabPages.Cast<TabPage>());
            Raise(tick, "OnClick", EventArgs.Empty);
            Assert.Contains(split, tabs.TabPages.Cast<TabPage>());

            // With SPLIT_ALL_FLOWS = 0, LoadSplits uses the _V2 procedure, called exactly once
            // here.
            Config("SPLIT_ALL_FLOWS", "0");
            Api.Answers["p_getSplitsByCreditorNo_V2"] = FakeApi.Table(columns);
            control.LoadSplits();
            Assert.Single(Api.Calls("p_getSplitsByCreditorNo_V2"));
            form.Close();
        }

        [Fact]
        public void ASplitRelationNeedsUserFlowAndASplitIdNotInUse()
        {
            UseSplit();
            var userId = Guid.NewGuid();
            Api.Answers["p_users_get8"] = FakeApi.Table(new[] { "currencycode", "description", "displayname", "email", "enabled", "id", "languagekey", "userlogin", "maxapprove", "NextApprove", "phone", "Changepassword", "ad" },
                new object[] { "DKK", "", "Ann Berg", "", "true", userId.ToString(), "DK", "ann", DBNull.Value, DBNull.Value, "", "false", DBNull.Value });
            Api.Answers["p_GetStepFlowProfilesV2"] = FakeApi.Table(new[] { "IsActive", "Description", "Id", "Name", "usercount", "FlowType", "groupname", "visible" },
                new object[] { "true", "", Guid.NewGuid().ToString(), "Flow A", "1", "0", DBNull.Value, DBNull.Value });
            Api.Answers["p_getSplitsByCreditorNo"] = FakeApi.Table(new[] { "User", "Flow", "SplitId", "Id", "Account" });
            // The user and flow caches are cleared so the tables registered just above are read.
            S.Users.ClearCache();
            S.Flow.ClearCache();
            var form = new CreditorForm();
            var control = Open(form, new CreditorInfo { id = Guid.NewGuid(), CreditorNumber = "V1", IsSplit = true });
            // This answer is registered after the editor is open, so it only serves the add form.
            Api.Answers["p_GetStepFlowProfileByUserLogin_V2"] = FakeApi.Table(new[] { "Name" }, new object[] { "Flow A" });
            var add = new AddSplitRelationCreditorForm(Guid.NewGuid(), control, "S1");
            add.Show();
            add.UserCombo.Text = "Ann Berg";
            // No flow has been chosen yet.
            add.SplitTextBox.Text = "S1";

            // A missing flow gives one dialog whose text starts with frmSplitRelationWarnings, and
            // nothing is created.
            Assert.StartsWith("frmSplitRelationWarnings", Assert.Single(Dialogs(() => add.AddBtn.PerformClick())));
            Assert.Empty(Api.Calls("p_createSplitRelation"));

            add.FlowCombo.Text = "Flow A";
            add.SplitTextBox.Text = "S2";
            // A count of 1 means S2 is already used. This gives a different single dialog and
            // still creates nothing.
            Api.Answers["p_checkSplitID"] = FakeApi.Table(new[] { "Count" }, new object[] { "1" });
            Assert.DoesNotContain("frmSplitRelationWarnings", Assert.Single(Dialogs(() => add.AddBtn.PerformClick())));
            Assert.Empty(Api.Calls("p_createSplitRelation"));

            Api.Answers["p_checkSplitID"] = FakeApi.Table(new[] { "Count" }, new object[] { "0" });
            add.AddBtn.PerformClick();
            // With a count of 0 the relation is created, and its third parameter is the split id.
            Assert.Equal("S2", Api.Calls("p_createSplitRelation").Single()["Parameters"][2]["Value"].ToString());
            form.Close();
        }

        [Fact]
        public void InSearchModeTheChosenCreditorClosesTheListWithOk()
        {
            var id = Guid.NewGuid();
            Creditors(new CreditorInfo { id = Guid.NewGuid(), Name = "Alpha", CreditorNumber = "A1" }, new CreditorInfo { id = id, Name = "Beta", CreditorNumber = "B2" });
            Api.Json["Creditor/GetById"] = JsonConvert.SerializeObject(new CreditorInfo { id = id, Name = "Beta", CreditorNumber = "B2" });
            var form = new CreditorsForm();
            // Search mode with "Beta" narrows the list to one row.
            form.Initialize(true, "Beta");
            form.Show();
            var grid = Get<DevExpress.XtraGrid.Views.Grid.GridView>(form.Creds, "gridView1");
            Assert.Equal(1, grid.RowCount);

            // Enter in search mode closes the list with OK instead of opening the editor, and
            // SelectedCreditor carries the chosen number.
            typeof(CreditorsControl).GetMethod("gridView1_KeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form.Creds, new object[] { grid, new KeyEventArgs(Keys.Return) });
            Assert.Equal(DialogResult.OK, form.DialogResult);
            Assert.Equal("B2", form.SelectedCreditor.CreditorNumber);
        }

        [Fact]
        public void TheCreditorServiceAsksTheApiOnlyForWhatItHasNotCached()
        {
            var a = new CreditorInfo { id = Guid.NewGuid(), Name = "Alpha", CreditorNumber = "A1" };
            Creditors(a);
            var service = new Creditors(S);
            // The first call loads the single creditor from Creditor/GetCreditors.
            Assert.Single(service.getCreditors());
            Api.Json["Creditor/GetByNumber"] = JsonConvert.SerializeObject(new CreditorInfo { id = Guid.NewGuid(), Name = "Beta", CreditorNumber = "B2" });

            // A1 is already loaded. B2 is not, so it is fetched through Creditor/GetByNumber and
            // then counted with the rest.
            Assert.Equal("Alpha", service.GetByNumber("A1").Name);
            Assert.Equal("Beta", service.GetByNumber("B2").Name);
            Assert.Equal(2, service.getCreditors().Count);
            service.ClearCache();
            // After ClearCache, the next call loads again from GetCreditors and the B2 fetched
            // earlier is gone.
            Assert.Single(service.getCreditors());
        }

        [Fact]
        public void AnUpdatePushAfterTheCacheIsClearedLeavesTheCreditorsToTheNextLoad()
        {
            Creditors(new CreditorInfo { id = Guid.NewGuid(), Name = "Alpha", CreditorNumber = "A1" });
            var service = new Creditors(S);
            Assert.Single(service.getCreditors());
            service.ClearCache();

            // The push comes while the service's cache is empty, and the next load still returns
            // the one creditor.
            S.Creditors.RefreshUpdatedCreditors();
            Assert.Single(service.getCreditors());
        }
    }
}
