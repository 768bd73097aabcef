/*
 * Builds typed DataSets, puts them in the fake API's Answers under procedure names, and then
 * checks a Table built for a fresh item. The check covers what the Table loads, the order of its
 * columns, and how cell edits are parsed, validated and counted as changes. The answers must be in
 * place before the Table is constructed, because the constructor is where the profile, columns,
 * mappings and lines are read. Later, the answer for p_execute is swapped before each Account
 * edit, because that procedure also answers the column's validation query.
 */
using System;
using System.Data;
using System.Linq;
using Syveza.Tests.Shared;
using Xunit;

namespace SyveZa.BatchFlow.View.Accounting.Tests
{
    /// <summary>The accounting lines of an item (table, rows, cells; no WPF) against the fake API.</summary>
    public class AccountingTableTests
    {
        private readonly FakeApi Api = FakeApi.Instance;
        private readonly Guid Item = Guid.NewGuid();

        /// <summary>
        /// The result is one table named "Table" in a DataSet named "Result", with the given
        /// columns and no rows, which is the shape every answer here takes.
        /// </summary>
        private static DataSet Typed(params (string Name, Type Type)[] columns)
        {
            var ds = new DataSet("Result");
            var t = ds.Tables.Add("Table");
            foreach (var c in columns) t.Columns.Add(c.Name, c.Type);
            return ds;
        }

        /// <summary>
        /// Answers a validation query: one row holding 1 when any is true, and an empty table
        /// otherwise.
        /// </summary>
        private static DataSet Found(bool any)
        {
            var ds = Typed(("Found", typeof(int)));
            if (any) ds.Tables[0].Rows.Add(1);
            return ds;
        }

        [Fact]
        public void LinesLoadFromTheProfileAndOnlyValidEditsAreChangesToSave()
        {
            var s = FakeApi.SignIn();
            s.ListProfiles.ClearCache();
            var profiles = Typed(("Id", typeof(Guid)), ("Name", typeof(string)), ("DeleteProc", typeof(string)), ("UpSertProc", typeof(string)),
                ("ValidateProc", typeof(string)), ("SelectSQL", typeof(string)));
            profiles.Tables[0].Rows.Add(Guid.NewGuid(), "Kontering", "", "", "", "select * from accounting where itemid = '$objectid$'");
            Api.Answers["p_ListProfiles_get"] = profiles;
            var columns = Typed(("Id", typeof(Guid)), ("Columnname", typeof(string)), ("DefaultValue", typeof(string)), ("DisplayIndex", typeof(int)),
                ("LookupListReturnColumnName", typeof(string)), ("LookupListSearchColumns", typeof(string)), ("LookupListSQL", typeof(string)),
                ("Readonly", typeof(bool)), ("ValidateSQL", typeof(string)), ("Visible", typeof(bool)), ("DataType", typeof(int)), ("caption", typeof(string)),
                ("mandatory", typeof(bool)), ("Formatting", typeof(string)), ("Selective", typeof(bool)));
            columns.Tables[0].Rows.Add(Guid.NewGuid(), "Amount", "", 2, "", "", "", false, "", true, 1, "Amount", false, "", false);
            // Account is mandatory, and its ValidateSQL has a $Account$ placeholder that is run
            // through p_execute.
            columns.Tables[0].Rows.Add(Guid.NewGuid(), "Account", "", 1, "", "", "", false, "select 1 from accounts where no = '$Account$'", true, 2, "Account", true, "", false);
            Api.Answers["p_ListColumns_get"] = columns;
            Api.Answers["p_ListColumnMappings_get"] = Typed(("Id", typeof(Guid)));
            var lines = Typed(("Account", typeof(string)), ("Amount", typeof(decimal)));
            lines.Tables[0].Rows.Add("4000", 100m);
            lines.Tables[0].Rows.Add("4100", 25.5m);
            Api.Answers["p_execute"] = lines;

            var table = new Table(Item, new Security(Mode.Unrestricted));

            Assert.Contains(Item.ToString(), Api.Calls("p_execute").Last()["Parameters"][0]["Value"].ToString());
            Assert.Equal(new[] { "Account", "Amount" }, table.Columns.Select(c => c.Name));
            Assert.Equal(new[] { "4000", "4100" }, table.Shown.Select(r => r.Cells["Account"].Value));
            Assert.False(table.Changed);
            Row first = table.Shown[0], second = table.Shown[1];

            // Arithmetic typed into a cell is evaluated: 100+20.5 gives a Raw value of 120.5.
            first.Cells["Amount"].Value = "100+20.5";
            Assert.Equal(120.5m, first.Cells["Amount"].Raw);
            first.Cells["Amount"].Discard();
            // After Discard, text that is not a number leaves the cell Invalid.
            first.Cells["Amount"].Value = "abc";
            Assert.True(first.Cells["Amount"].Invalid);
            // With an empty answer the account is not found, so 9999 is Invalid, and the empty
            // value is Invalid as well because the column is mandatory.
            Api.Answers["p_execute"] = Found(false);
            first.Cells["Account"].Value = "9999";
            Assert.True(first.Cells["Account"].Invalid);
            first.Cells["Account"].Value = "";
            Assert.True(first.Cells["Account"].Invalid);
            // Invalid edits are not counted as changes to save, either on the row or on the table.
            Assert.False(first.AnyChangesToBeSaved);
            Assert.False(table.Changed);

            // With one row in the answer, 4200 passes validation and counts as a change, until
            // Discard takes it back.
            Api.Answers["p_execute"] = Found(true);
            second.Cells["Account"].Value = "4200";
            Assert.False(second.Cells["Account"].Invalid);
            Assert.True(second.AnyChangesToBeSaved);
            Assert.True(table.Changed);
            second.Cells["Account"].Discard();
            Assert.False(table.Changed);

            // Moving a row from Shown to Hidden is counted as a change on its own.
            table.Shown.Remove(first);
            table.Hidden.Add(first);
            Assert.True(table.Changed);
        }
    }
}
