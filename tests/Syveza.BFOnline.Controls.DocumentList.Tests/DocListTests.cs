/*
 * Drives a real DocListControl hosted in a shown form against the shared FakeApi. The constructor
 * clears the fake's stored answers, JSON and request bodies, then registers canned tables for the
 * edit columns, the list query and a menu row. It opens the folder through TreeMenuClick, so each
 * test starts with three rows loaded. Tests read the SQL actually sent through the recorded
 * p_GetListByQuery calls. They check row selection, hiding, navigation, status updates and column
 * layout against that loaded list.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;
using Syveza.Entities;
using Syveza.Tests.Shared;
using Xunit;

namespace Syveza.BFOnline.Controls.DocumentList.Tests
{
    /// <summary>The list of a folder, shown in a form (run under Xvfb), against the fake API.</summary>
    public class DocListTests : IDisposable
    {
        /// <summary>
        /// FakeApi.Instance is one object shared by every test, so its state has to be reset in the
        /// constructor.
        /// </summary>
        private readonly FakeApi Api = FakeApi.Instance;
        private readonly Session S;
        private readonly Form Host = new Form();
        private readonly DocListControl List = new DocListControl { Dock = DockStyle.Fill };
        private readonly TreeMenuItem Item;
        private readonly Guid A = Guid.NewGuid(), B = Guid.NewGuid(), C = Guid.NewGuid();
        /// <summary>
        /// -1 is never a row count, so it shows that DocumentListLoaded has not fired.
        /// </summary>
        private int Loaded = -1;

        public DocListTests()
        {
            S = FakeApi.SignIn();
            Api.Answers.Clear();
            Api.Json.Clear();
            lock (Api.Bodies) Api.Bodies.Clear();
            S.InvoiceFields.ClearCache();

            var fields = Typed(("Id", typeof(Guid)), ("ViewName", typeof(string)), ("ColumnName", typeof(string)), ("Label", typeof(string)),
                ("ColumnType", typeof(int)), ("ComboViewName", typeof(string)), ("IsReadonly", typeof(bool)), ("SearchListName", typeof(string)),
                ("SearchListReturnColumn", typeof(string)), ("sortorder", typeof(int)), ("showinlist", typeof(bool)), ("showinfieldlist", typeof(bool)),
                ("columntranslator", typeof(string)), ("ismandatory", typeof(bool)), ("TextAlign", typeof(string)), ("SearchValidateSQL", typeof(string)),
                ("SearchReturnSQL", typeof(string)), ("SearchErrorMessageKey", typeof(string)));
            // Only DocId (sortorder 1) and Kreditor (sortorder 2) have showinlist set, so the grid
            // shows "Doc. no." then "Creditor", and Belob stays hidden.
            foreach (var f in new[] { ("Kreditor", "Creditor", 2, true), ("DocId", "Doc. no.", 1, true), ("Belob", "Amount", 3, false) })
                fields.Tables[0].Rows.Add(Guid.NewGuid(), "INBOX", f.Item1, f.Item2, 0, "", false, "", "", f.Item3, f.Item4, true, "", false, "LEFT", "", "", "");
            Api.Answers["p_GetEditColumns"] = fields;

            var rows = Typed(("Id", typeof(Guid)), ("DocId", typeof(int)), ("Kreditor", typeof(string)), ("Belob", typeof(decimal)), ("AccountingStatus", typeof(int)));
            // DocIds 3, 2 and 1 under the list's ORDER BY DocId DESC put A first, which makes A
            // the current row after loading.
            rows.Tables[0].Rows.Add(A, 3, "Kontorland", 10m, 0);
            rows.Tables[0].Rows.Add(B, 2, "Elvaerket", 20m, 0);
            rows.Tables[0].Rows.Add(C, 1, "Papirhuset", 30m, 0);
            Api.Answers["p_GetListByQuery"] = rows;

            var menu = Typed(("id", typeof(Guid)), ("parent", typeof(Guid)), ("menutype", typeof(string)), ("label", typeof(string)), ("action", typeof(string)),
                ("tooltip", typeof(string)), ("rowsreadonly", typeof(bool)), ("columntranslator", typeof(string)), ("TreeExpand", typeof(bool)),
                ("Query", typeof(string)), ("CountQuery", typeof(string)), ("profilename", typeof(string)), ("sortorder", typeof(int)));
            // The menu's action INBOX matches the fields' ViewName. Its Query ends in ORDER BY,
            // which the sent SQL drops from the inner query (see the EndsWith check in the first
            // test).
            menu.Tables[0].Rows.Add(Guid.NewGuid(), DBNull.Value, "LIST", "Inbox", "INBOX", "", false, "", false, "SELECT i.* FROM Items i WHERE i.FlowStatus = 1 ORDER BY i.DocId", "", "", 1);
            Item = new TreeMenuItem(menu.Tables[0].Rows[0], ref S);

            Host.Controls.Add(List);
            Host.Show();
            // The handler and MaxListCount are set before TreeMenuClick, so the first load fires
            // the event into Loaded and already uses TOP 25.
            List.Initialize();
            List.DocumentListLoaded += n => Loaded = (int)n;
            List.MaxListCount = 25;
            S.Invoices.TreeMenuClick(Item);
        }

        public void Dispose()
        {
            S.Invoices.ClearAllCache();
            Host.Dispose();
        }

        private static DataSet Typed(params (string Name, Type Type)[] columns)
        {
            var ds = new DataSet("Result");
            var t = ds.Tables.Add("Table");
            foreach (var c in columns) t.Columns.Add(c.Name, c.Type);
            return ds;
        }

        /// <summary>
        /// The SQL text is the value of the first parameter of the most recent list query call.
        /// </summary>
        private string LastQuery => Api.Calls("p_GetListByQuery").Last()["Parameters"][0]["Value"].ToString();
        /// <summary>
        /// First throws if no grid row has this Id.
        /// </summary>
        private UltraGridRow Row(Guid id) => List.Grid.Rows.First(r => (Guid)r.Cells["Id"].Value == id);

        [Fact]
        public void TheFolderListsItsDocumentsInTheViewsColumnsAndShowsTheFirst()
        {
            Assert.Equal(3, List.RowCount);
            Assert.Equal(3, Loaded);
            var shown = List.Grid.DisplayLayout.Bands[0].Columns.Where(c => !c.Hidden).OrderBy(c => c.Header.VisiblePosition).Select(c => c.Header.Caption);
            Assert.Equal(new[] { "Doc. no.", "Creditor" }, shown);
            Assert.StartsWith("SELECT TOP 25 *,", LastQuery);
            Assert.EndsWith("FROM (SELECT i.* FROM Items i WHERE i.FlowStatus = 1) AS SubItem ORDER BY DocId DESC", LastQuery);
            Assert.Equal(A, S.Invoices.CurrentRowId);
            Assert.Equal(new[] { A }, List.GetSelectedRows());
        }

        [Fact]
        public void ASearchAddsItsWhereReloadsOnlyWhenChangedAndARepeatedInitialSearchSelectsAll()
        {
            // The where clause is wrapped in parentheses after the subquery alias and before the
            // ordering.
            List.Search("Kreditor = 'Elvaerket'", false);
            Assert.EndsWith(") AS SubItem WHERE (Kreditor = 'Elvaerket') ORDER BY DocId DESC", LastQuery);
            Assert.Equal("Kreditor = 'Elvaerket'", List.LastWhere);
            int calls = Api.Calls("p_GetListByQuery").Count;
            // Searching again with an unchanged where sends no new list query.
            List.Search("Kreditor = 'Elvaerket'", false);
            Assert.Equal(calls, Api.Calls("p_GetListByQuery").Count);

            // The first empty initial search leaves one row selected, and repeating it selects all
            // three, in grid order.
            List.Search("", true);
            Assert.Single(List.GetSelectedRows());
            List.Search("", true);
            Assert.Equal(new[] { A, B, C }, List.GetSelectedRows());
        }

        [Fact]
        public void HiddenDocumentsLeaveTheListAndTheNextShownBecomesCurrent()
        {
            // A is already selected from the load, so B joins it.
            Row(B).Selected = true;
            Assert.Equal(new[] { A, B }, List.GetSelectedRows());
            // Both hidden rows stay in the grid with Hidden set; RowCount counts only C, which
            // becomes current.
            List.HideSelectedDocuments();
            Assert.Equal(1, List.RowCount);
            Assert.Equal(C, S.Invoices.CurrentRowId);
            Assert.True(Row(A).Hidden);
        }

        [Fact]
        public void NextAndPreviousDocumentSkipHiddenRows()
        {
            List.HideDocumentRow(B);
            // From A, next skips hidden B to C; at the last row next stays on C; previous skips B
            // back to A.
            S.Invoices.ChangeRow(true);
            Assert.Equal(C, S.Invoices.CurrentRowId);
            S.Invoices.ChangeRow(true);
            Assert.Equal(C, S.Invoices.CurrentRowId);
            S.Invoices.ChangeRow(false);
            Assert.Equal(A, S.Invoices.CurrentRowId);
        }

        [Fact]
        public void ANewAccountingStatusIsWrittenIntoTheDocumentsRow()
        {
            // Only the row whose Id is given takes the new status; A keeps None.
            S.Invoices.FireOnAccountingStatusChanged(ItemAccountingStatus.Equals, B);
            Assert.Equal((int)ItemAccountingStatus.Equals, Row(B).Cells["AccountingStatus"].Value);
            Assert.Equal((int)ItemAccountingStatus.None, Row(A).Cells["AccountingStatus"].Value);
        }

        [Fact]
        public void SavedColumnWidthsComeBackWhenTheFolderLoads()
        {
            var docId = List.Grid.DisplayLayout.Bands[0].Columns["DocId"];
            docId.Width = 150;
            // The saved width of 150 must override the 40 set afterwards once the folder reloads,
            // and Belob, with showinlist false, stays hidden.
            List.SaveColumns();
            docId.Width = 40;
            S.Invoices.TreeMenuClick(Item);
            Assert.Equal(150, List.Grid.DisplayLayout.Bands[0].Columns["DocId"].Width);
            Assert.True(List.Grid.DisplayLayout.Bands[0].Columns["Belob"].Hidden);
        }

        [Fact]
        public void TheColumnsStandInTheirStoredPositions()
        {
            var rows = Api.Answers["p_GetListByQuery"].Tables[0];
            for (int i = 0; i < 14; i++) rows.Columns.Add("Extra" + i); // more than 16 columns, as an invoice list has
            var stored = Typed(("columnname", typeof(string)), ("displayindex", typeof(int)), ("ObjectId", typeof(Guid)), ("Visible", typeof(bool)), ("Width", typeof(int)));
            // Stored display indexes put Belob at 0, DocId at 1 and Kreditor at 2, all visible;
            // the expected headers keep that order.
            foreach (var c in new[] { ("DocId", 1), ("Kreditor", 2), ("Belob", 0) }) stored.Tables[0].Rows.Add(c.Item1, c.Item2, Item.Id, true, 100);
            Api.Answers["p_UserColumnSettings_Load"] = stored;
            S.Invoices.TreeMenuClick(Item);
            var shown = List.Grid.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).Select(c => c.HeaderText);
            Assert.Equal(new[] { "Belob", "Doc. no.", "Creditor" }, shown);
        }

        [Fact]
        public void TheNoteDialogAcceptsANoteOfTheMinimumLength()
        {
            using (var note = new frmNote())
            {
                // The third argument is the minimum note length. "  abc  " has seven characters
                // but leaves OK disabled, so the check counts only the three after trimming.
                note.Initialize("Delete", "Why?", 5);
                var text = (TextBox)note.Controls.Find("txtNote", false)[0];
                var ok = (Button)note.Controls.Find("btnOK", false)[0];
                Assert.Equal("Delete", note.Text);
                text.Text = "  abc  ";
                Assert.False(ok.Enabled);
                text.Text = "abcde";
                Assert.True(ok.Enabled);
                Assert.Equal("abcde", note.NoteText);
            }
        }
    }
}
