/*
 * Drives the creditors list form through its grid, its toolbar buttons and the editor it opens,
 * for a session signed in by SignedInTests. The tests check the result both in the grid and
 * through _session.ApiClient. Dialogs raised during a click are answered by Ui.Answer or, when
 * several may come, by a timer. Dispose empties the session's cached creditors so each test starts
 * from a fresh load.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Syveza.Tests.Shared;
using DevExpress.XtraGrid.Views.Grid;
using Xunit;

namespace BFOnline.Creditor.Tests
{
    /// <summary>
    /// Creditors as 012's main menu opens them (Creditors, Search: the list not in search mode),
    /// against the server stand-in with fresh data.
    /// </summary>
    public partial class CreditorJobTests : SignedInTests
    {
        public override void Dispose()
        {
            base.Dispose();
            // Clearing the cache stops creditors loaded or changed here from showing up in the
            // next test's list.
            _session.Creditors.CachedItems = null;
        }

        /// <summary>Shows the creditors list as the menu opens it (not in search mode); its creditors control.</summary>
        static CreditorsControl OpenList(CreditorsForm list)
        {
            list.Initialize(false, "");
            list.Show();
            // Find searches nested controls, and Single fails unless exactly one control is named
            // "Creds".
            return (CreditorsControl)list.Controls.Find("Creds", true).Single();
        }

        [Fact]
        public void ACreditorFoundInTheListOpensInItsEditorAndItsEditIsSaved()
        {
            using (var list = new CreditorsForm())
            {
                var creds = OpenList(list);
                var view = Ui.Get<GridView>(creds, "gridView1");
                // The fresh data holds four creditors.
                Assert.Equal(4, view.RowCount);
                // The find filter matches one creditor, and that row ends up as the only selected
                // row.
                view.ApplyFindFilter("kontor");
                Assert.Equal("Kontorland A/S", view.GetRowCellValue(Assert.Single(view.GetSelectedRows()), "Name"));

                // Enter opens the editor on the creditor; the user changes the address and saves with Ctrl+S.
                var edited = false;
                // The lambda answers the CreditorForm that opens while the second action runs.
                // That action calls the private gridView1_KeyDown handler by reflection with
                // Enter, as if the key were pressed on the grid.
                Ui.Answer<CreditorForm>(editor =>
                {
                    var address = (TextBox)editor.Controls.Find("txtAdr1", true).Single();
                    Assert.Equal("Industrivej 4", address.Text);
                    address.Text = "Industrivej 6";
                    Ui.Raise(editor, "OnKeyDown", new KeyEventArgs(Keys.Control | Keys.S));
                    // A hidden editor after Ctrl+S shows the save went through and the form
                    // closed.
                    edited = !editor.Visible;
                }, () => typeof(CreditorsControl).GetMethod("gridView1_KeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(creds, new object[] { view, new KeyEventArgs(Keys.Return) }));

                Assert.True(edited);
                // The change must reach both the row still selected in the grid and the creditor
                // on the server.
                Assert.Equal("Industrivej 6", view.GetRowCellValue(view.GetSelectedRows()[0], "Address1"));
                Assert.Equal("Industrivej 6", _session.ApiClient.GetCreditorByNumber("5001").Address1);
            }
        }

        [Fact]
        public void ACreditorDeletedUnderTheFindBoxStaysGoneOnceTheBoxIsCleared()
        {
            using (var list = new CreditorsForm())
            {
                var creds = OpenList(list);
                var view = Ui.Get<GridView>(creds, "gridView1");
                view.ApplyFindFilter("papir");
                // The delete confirmation is answered Yes while the filter still shows only the
                // matching creditor.
                Ui.Answer<Form>(box => box.DialogResult = DialogResult.Yes, Ui.Get<ToolStripButton>(creds, "btnDelete").PerformClick);
                view.ApplyFindFilter("");
                // Once the filter is cleared, three of the four rows remain.
                Assert.Equal(3, view.RowCount);
                Assert.DoesNotContain("Papirhuset I/S", Enumerable.Range(0, view.RowCount).Select(i => view.GetRowCellValue(i, "Name")));
            }
        }

        [Fact]
        public void TheCreditorsDeletedAreTheSelectedOnes()
        {
            using (var list = new CreditorsForm())
            {
                var creds = (CreditorsControl)list.Controls.Find("Creds", true).Single();
                var view = Ui.Get<GridView>(creds, "gridView1");
                // The designer leaves multi-select off; with it on, the second and third rows are selected.
                view.OptionsSelection.MultiSelect = true;
                // OpenList runs after MultiSelect is switched on, so the list loads with
                // multi-select already in effect.
                OpenList(list);
                // The numbers are taken in row order before the delete, so rows 1 and 2 can be
                // checked against the server afterwards.
                var numbers = Enumerable.Range(0, view.RowCount).Select(h => (string)view.GetRowCellValue(h, "CreditorNumber")).ToList();
                view.ClearSelection();
                view.SelectRow(1);
                view.SelectRow(2);

                // Each confirmation is answered Yes.
                var yes = new Timer { Interval = 50 };
                // The timer answers every modal form each 50 ms for as long as the click runs, so
                // however many confirmations appear, each is closed with Yes.
                yes.Tick += (s, e) => { foreach (var box in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList()) box.DialogResult = DialogResult.Yes; };
                yes.Start();
                // Disposing the timer in finally keeps it from answering forms after the delete.
                try { Ui.Get<ToolStripButton>(creds, "btnDelete").PerformClick(); } finally { yes.Dispose(); }

                // Only the first and fourth creditors stay in the grid.
                Assert.Equal(new[] { numbers[0], numbers[3] }, Enumerable.Range(0, view.RowCount).Select(h => (string)view.GetRowCellValue(h, "CreditorNumber")));
                // On the server, only the first and fourth still exist.
                Assert.Equal(new[] { true, false, false, true }, numbers.Select(n => _session.ApiClient.GetCreditorByNumber(n) != null));
            }
        }

        [Fact]
        public void AfterTheLastCreditorIsDeletedTheListStillTakesClicksAndRefreshes()
        {
            using (var list = new CreditorsForm())
            {
                var creds = OpenList(list);
                var view = Ui.Get<GridView>(creds, "gridView1");
                var grid = view.GridControl;
                // Handle 3 is the last of the four rows, and the delete acts on it.
                view.FocusedRowHandle = 3;
                var last = (string)view.GetRowCellValue(3, "CreditorNumber");
                Ui.Answer<Form>(box => box.DialogResult = DialogResult.Yes, Ui.Get<ToolStripButton>(creds, "btnDelete").PerformClick);
                Assert.Null(_session.ApiClient.GetCreditorByNumber(last));

                // A click on the first row selects it.
                var cell = grid.GetCellDisplayRectangle(1, 0, false);
                Ui.Raise(grid, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0));
                Assert.Equal(0, view.FocusedRowHandle);

                Ui.Get<ToolStripButton>(creds, "btnUpdate").PerformClick();
                // After the refresh, the view and the grid both count the three remaining
                // creditors.
                Assert.Equal(3, view.RowCount);
                Assert.Equal(3, grid.Rows.Count);
            }
        }

        [Fact]
        public void TheCreditorListShowsNoPhoneNumberAndTheContractArchivesListNoPaymentDays()
        {
            using (var list = new CreditorsForm())
                Assert.Equal(new[] { "Name", "CreditorNumber", "CVR", "Address1", "ZipCode", "City", "PaymentDays", "CurrencyCode", "Country", "SplitInvoice_Use", "Risk" },
                    Ui.Get<GridView>(OpenList(list), "gridView1").VisibleColumns.Select(c => c.FieldName));
            // Signing in as 20001 shows the same list for another company. Its columns drop
            // PaymentDays and SplitInvoice_Use.
            _session = _server.SignIn("20001");
            using (var list = new CreditorsForm())
                Assert.Equal(new[] { "Name", "CreditorNumber", "CVR", "Address1", "ZipCode", "City", "CurrencyCode", "Country", "Risk" },
                    Ui.Get<GridView>(OpenList(list), "gridView1").VisibleColumns.Select(c => c.FieldName));
        }
    }
}
