using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;
using Syveza;
using Syveza.Tests.Shared;
using Xunit;

namespace ContractArchive.Tests
{
    /// <summary>The contract archive's alarm list and contract editor against the fake API.</summary>
    public class ContractTests : IDisposable
    {
        private readonly FakeApi Api = FakeApi.Instance;
        private readonly Session S;
        private readonly Guid A = Guid.NewGuid(), B = Guid.NewGuid();

        public ContractTests()
        {
            S = FakeApi.SignIn();
            Api.Answers.Clear();
            lock (Api.Bodies) Api.Bodies.Clear();
            S.InvoiceFields.ClearCache();
        }

        public void Dispose()
        {
            S.Invoices.ClearAllCache();
        }

        private static DataTable Typed(DataSet ds, params (string Name, Type Type)[] columns)
        {
            var t = ds.Tables.Add("Table");
            foreach (var c in columns) t.Columns.Add(c.Name, c.Type);
            return t;
        }

        private static Control[] All(Control c) => c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(All(x))).ToArray();

        [Fact]
        public void AlarmsAreListedFromTheProcedureAndADiscardedOneLeavesTheList()
        {
            var ds = new DataSet("Result");
            var t = Typed(ds, ("id", typeof(Guid)), ("ContractNo", typeof(string)), ("ContractId", typeof(int)), ("VendorName", typeof(string)),
                ("AlarmCode", typeof(int)), ("ExpireDate", typeof(DateTime)), ("RenegotiationDate", typeof(DateTime)), ("TerminationDate", typeof(DateTime)));
            t.Rows.Add(A, "C-100", 100, "Rengoering Nord", 2, DateTime.Today.AddDays(65), DateTime.Today.AddDays(20), DBNull.Value);
            t.Rows.Add(B, "C-101", 101, "Kaffe & Co", 1, DateTime.Today.AddDays(30), DBNull.Value, DBNull.Value);
            Api.Answers["p_Contract_Get_DesktopAlarms"] = ds;
            var alarms = new DesktopAlarmControl();
            int updated = -1;
            alarms.Updated += (s, e) => updated = e.AlarmCount;

            alarms.Initialize(S);

            Assert.Equal(2, alarms.AlarmCount);
            var items = All(alarms).OfType<AlarmItemControl>().ToArray();
            Assert.Equal(new[] { A.ToString(), B.ToString() }, items.Select(i => i.Name));
            Assert.Equal("C-100 - Rengoering Nord", All(items[0]).OfType<UltraGroupBox>().Single().Text);
            Assert.True(alarms.ControlHeight >= items[1].Bottom - items[0].Top);

            All(items[0]).OfType<UltraCheckEditor>().Single().Checked = true;

            var discard = Api.Calls("p_DiscardDesktopAlarm").Single()["Parameters"];
            Assert.Equal(A, Guid.Parse(discard[0]["Value"].ToString()));
            Assert.Equal("2", discard[1]["Value"].ToString());
            Assert.Equal(1, alarms.AlarmCount);
            Assert.Equal(1, updated);
        }

        [Fact]
        public void AContractOpensInItsFieldsAndIsSavedWithTheEditedValues()
        {
            var fields = new DataSet("Result");
            var f = Typed(fields, ("Id", typeof(Guid)), ("ViewName", typeof(string)), ("ColumnName", typeof(string)), ("Label", typeof(string)),
                ("ColumnType", typeof(string)), ("ComboViewName", typeof(string)), ("IsReadonly", typeof(bool)), ("SearchListName", typeof(string)),
                ("SearchListReturnColumn", typeof(string)), ("sortorder", typeof(int)), ("showinlist", typeof(bool)), ("showinfieldlist", typeof(bool)),
                ("columntranslator", typeof(string)), ("ismandatory", typeof(bool)), ("TextAlign", typeof(string)), ("SearchValidateSQL", typeof(string)),
                ("SearchReturnSQL", typeof(string)), ("SearchErrorMessageKey", typeof(string)));
            foreach (var c in new[] { ("ContractNo", "TEXT", false), ("ExpireDate", "DATE", false), ("ContractValue", "MONEY", false), ("VendorName", "TEXT", true) })
                f.Rows.Add(Guid.NewGuid(), "VENDORARCHIEVE", c.Item1, c.Item1, c.Item2, "", c.Item3, "", "", f.Rows.Count, true, true, "", false, "LEFT", "", "", "");
            Api.Answers["p_GetEditColumns"] = fields;
            var item = new DataSet("Result");
            Typed(item, ("Id", typeof(Guid)), ("ContractNo", typeof(string)), ("ExpireDate", typeof(DateTime)), ("ContractValue", typeof(decimal)), ("VendorName", typeof(string)))
                .Rows.Add(A, "C-100", new DateTime(2030, 1, 31), 48000m, "Rengoering Nord");
            Api.Answers["p_GetItemRowById"] = item;
            var parameters = new DataSet("Result");
            var p = Typed(parameters, ("PARAMETER_NAME", typeof(string)), ("DATA_TYPE", typeof(string)));
            foreach (var c in new[] { ("@Id", "uniqueidentifier"), ("@ContractNo", "nvarchar"), ("@ExpireDate", "datetime"), ("@ContractValue", "decimal"), ("@VendorName", "nvarchar") })
                p.Rows.Add(c.Item1, c.Item2);
            Api.Answers["p_GetProcParameters"] = parameters;
            var details = new ItemDetails();
            Guid saved = Guid.Empty;
            details.Saved += (s, e) => saved = e.Contract;
            details.Initialize(S);

            details.Open(A);

            Assert.True(details.Enabled);
            var editors = All(details).Where(c => c is TextBox).ToArray();
            Assert.Equal("C-100", editors[0].Text);
            Assert.Equal(new DateTime(2030, 1, 31), ((UltraDateTimeEditor)editors[1]).Value);
            Assert.Equal(48000m, Convert.ToDecimal(((UltraNumericEditor)editors[2]).Value));
            Assert.False(editors[3].Enabled);

            editors[0].Text = "C-100a";
            ((UltraNumericEditor)editors[2]).Value = 50000m;
            editors[3].Text = "ignored";
            Assert.True(details.Save());

            var sent = Api.Calls("p_SaveItemRow").Single()["Parameters"].ToDictionary(x => x["parameterName"].ToString(), x => x["Value"].ToString());
            Assert.Equal("C-100a", sent["@ContractNo"]);
            Assert.Equal(50000m, decimal.Parse(sent["@ContractValue"], System.Globalization.CultureInfo.InvariantCulture));
            Assert.Equal("Rengoering Nord", sent["@VendorName"]);
            Assert.Equal(A, saved);
        }
    }
}
