/*
 * Drives the accounting pane of invoice 1001 as a user would, through clicks on cells and headers,
 * typed cells, header menus, the Esc key and modal dialogs. Each test then reads the lines back
 * from the API to see what was stored. Dialogs are answered by WinForms timers, because ShowDialog
 * runs its own message loop and so blocks the test until the dialog closes. The timer ticks run
 * inside that loop, which is why Answer or OnDialogs must be called before the click that opens
 * the dialog. Cells and grids are reached by their field names through Ui.Get, and private members
 * are reached through reflection.
 */
using System;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using Syveza.BFOnline.Library.DTO.CustomList;
using Syveza.Tests.Shared;
using SyveZa.BatchFlow4.Controls.CustomListTemplate.Controls;
using SyveZa.BatchFlow4.Controls.CustomListTemplate.Forms;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    /// <summary>Correcting and deleting the accounting lines of invoice 1001.</summary>
    public class AccountingLineTests : AccountingPaneTests
    {
        /// <summary>
        /// Invoice 1001 starts with one line, on account 2200.
        /// </summary>
        public AccountingLineTests() : base(new Guid("88888888-0000-0000-0000-000000001001"))
        {
        }

        GridControl Grid => Ui.Get<GridControl>(_lines, "gridControl1");

        /// <summary>A left click on the cell, as the window system gives it to the grid (the press first takes the focus).</summary>
        void Click(int row, string column)
        {
            var r = Grid.GetCellDisplayRectangle(Grid.Columns.Cast<DataGridViewColumn>().Single(c => c.DataPropertyName == column).Index, row, false);
            Ui.Click(Grid, r.X + 5, r.Y + 5);
        }

        /// <summary>A right-click on the column's header, as the mouse gives it to the grid; returns the items the column menu shows (the menu is not drawn).</summary>
        DXMenuItem[] RightClickHeader(string column)
        {
            DXMenuItem[] items = null;
            // The handler records the menu's visible items and sets Allow to false, so the menu is
            // never drawn; if no menu is raised, null is returned.
            PopupMenuShowingEventHandler keep = (s, e) => { items = e.Menu.Items.Where(i => i.Visible).ToArray(); e.Allow = false; };
            View.PopupMenuShowing += keep;
            var r = Grid.GetCellDisplayRectangle(Grid.Columns[column].Index, -1, false);
            var m = new MouseEventArgs(MouseButtons.Right, 1, r.X + 5, r.Y + 5, 0);
            // A real click raises down, up and click in this order.
            foreach (var on in new[] { "OnMouseDown", "OnMouseUp", "OnMouseClick" }) Ui.Raise(Grid, on, m);
            View.PopupMenuShowing -= keep;
            return items;
        }

        /// <summary>Answers the next message box the program shows with the given button.</summary>
        static void Answer(DialogResult result)
        {
            // The timer checks every 50 ms until a modal form is open. Setting DialogResult ends
            // that form's ShowDialog, and disposing the timer means only one box is answered.
            var t = new System.Windows.Forms.Timer { Interval = 50 };
            t.Tick += (s, e) =>
            {
                var box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
                if (box == null) return;
                t.Dispose();
                box.DialogResult = result;
            };
            t.Start();
        }

        /// <summary>Runs act on each modal window as it is shown, in turn.</summary>
        static void OnDialogs(params Action<Form>[] acts)
        {
            int next = 0;
            Form last = null;
            var t = new System.Windows.Forms.Timer { Interval = 50 };
            t.Tick += (s, e) =>
            {
                // The last-opened visible modal form is taken, so a dialog opened from another
                // dialog is the one acted on.
                var f = Application.OpenForms.Cast<Form>().LastOrDefault(x => x.Modal && x.Visible);
                // last stops the same window from being handled again on a later tick while it is
                // still open.
                if (f == null || f == last) return;
                last = f;
                acts[next++](f);
                // The timer stops once every act has run.
                if (next == acts.Length) t.Dispose();
            };
            t.Start();
        }

        [Fact]
        public void TheLinesOfAnInvoiceSavedAsATemplateAreAppliedToAnotherOfTheCreditor()
        {
            OnDialogs(f =>
            {
                // No name: the template is not stored and the dialog stays.
                f.AcceptButton.PerformClick();
                Assert.True(f.Visible);
                Ui.Get<TextEdit>(Ui.Get<Control>(f, "_createTemplate"), "txtTemplateName").Text = "Kontorland standard";
                f.AcceptButton.PerformClick();
            });
            Ui.Get<SimpleButton>(_lines, "btnCreateTemplate").PerformClick();

            var other = new Guid("88888888-0000-0000-0000-000000001004");
            // Both the invoice list's current row and the pane's item are moved to invoice 1004.
            _session.Invoices.CurrentRow = _session.Invoices.GetItemRow(other);
            _lines.Item = other;
            Application.DoEvents();
            // The template chooser is accepted, then the message box that follows is answered Yes.
            OnDialogs(f => f.AcceptButton.PerformClick(), box => box.DialogResult = DialogResult.Yes);
            Ui.Get<SimpleButton>(_lines, "btnChooseTemplate").PerformClick();

            var lines = _session.ApiClient.GetCustomListLines(other, "Kontering").Tables[0].Rows.Cast<DataRow>();
            // The template's line comes after the invoice's own, with the invoice's amount (the template keeps none).
            Assert.Equal(new[] { "3100:8900", "2200:8900" }, lines.Select(l => l["account"] + ":" + Convert.ToDecimal(l["amount"]).ToString("0", CultureInfo.InvariantCulture)));
        }

        [Fact]
        public void AListTemplateWithOneLineIsSavedInItsEditorAndAnEmptyOneIsRefused()
        {
            // 1001 has one line, 1003 none; the editor opens the template made from them, as after its create dialog.
            // Last, 1003's with a line typed and not left before Save and close.
            var kontering = _session.ApiClient.GetListProfileByName("Kontering");
            var empty = new Guid("88888888-0000-0000-0000-000000001003");
            // Each case is (source invoice, a line typed in the editor, expected to save): 1001's
            // one line saves; 1003 with no line is refused with one warning; 1003 with a line
            // typed but not left saves.
            foreach (var (source, typed, saved) in new[] { (Invoice, false, true), (empty, false, false), (empty, true, true) })
            {
                // saved and typed are appended to the name, so no two cases share a template name.
                var template = _session.ApiClient.CustomList_Template_Add(new TemplateHeader { Name = "Kontorland " + saved + typed, IsPublic = true, Profile = kontering.Id, VendorNo = "5001" }, source);
                using (var editor = new frmEditCustomlistTemplate(template))
                {
                    editor.Show();
                    Application.DoEvents();
                    var edit = Ui.Get<ctrlEditTemplate>(editor, "_editTemplate");
                    if (typed)
                    {
                        var view = Ui.Get<DevExpress.XtraGrid.Views.Grid.GridView>(Ui.Get<Control>(edit, "ctrlCustomList1"), "gridView1");
                        view.AddNewRow();
                        Type("account", "2200", view);
                        Type("amount", "1500", view);
                    }
                    // Ui.Dialogs returns the dialogs shown while Close runs, which is the warnings
                    // count checked next.
                    var warnings = Ui.Dialogs(() => Ui.Get<SimpleButton>(edit, "btnClose").PerformClick());
                    // DialogResult.None means the editor stayed open after the refusal.
                    Assert.Equal(saved ? DialogResult.OK : DialogResult.None, editor.DialogResult);
                    Assert.Equal(saved ? 0 : 1, warnings.Count);
                    if (typed) Assert.Equal("2200", Assert.Single(_session.ApiClient.GetCustomListLines(template.Id, "Kontering").Tables[0].Rows.Cast<DataRow>())["account"]);
                }
            }
        }

        [Fact]
        public void ATemplateSavedUnderTheNameOfAnotherIsMergedIntoItOnYes()
        {
            var kontering = _session.ApiClient.GetListProfileByName("Kontering");
            // The two names differ only in case, for the same vendor and profile, and both
            // templates take 1001's single line.
            var kept = _session.ApiClient.CustomList_Template_Add(new TemplateHeader { Name = "Kontorland", IsPublic = true, Profile = kontering.Id, VendorNo = "5001" }, Invoice);
            var edited = _session.ApiClient.CustomList_Template_Add(new TemplateHeader { Name = "kontorland", IsPublic = true, Profile = kontering.Id, VendorNo = "5001" }, Invoice);
            using (var editor = new frmEditCustomlistTemplate(edited))
            {
                editor.Show();
                Application.DoEvents();
                Answer(DialogResult.Yes);
                Ui.Get<SimpleButton>(Ui.Get<ctrlEditTemplate>(editor, "_editTemplate"), "btnClose").PerformClick();
            }

            // The edited template's line joins the other's, and the edited one is gone.
            Assert.Equal(kept.Id, Assert.Single(_session.ApiClient.CustomList_Template_GetByVendor("5001", kontering.Id)).Id);
            // Merging leaves one line from each template under the kept one.
            Assert.Equal(2, _session.ApiClient.GetCustomListLines(kept.Id, "Kontering").Tables[0].Rows.Count);
        }

        [Fact]
        public void ALineIsEditedInColumnsThatHaveNoDefaultValueOrFormat()
        {
            // Every column's DefaultValue and Formating is cleared, so the edit below must work
            // without them.
            foreach (var column in Ui.Get<System.Collections.Generic.List<Column>>(_lines, "_columnList"))
            {
                column.DefaultValue = null;
                column.Formating = null;
            }
            // Row 0 is the existing line, so a single saved line shows that it was changed rather
            // than added.
            View.FocusedRowHandle = 0;
            Type("text", "Rent");
            Type("amount", "9000");
            _lines.TrySave(false);
            var line = Assert.Single(SavedLines());
            Assert.Equal("Rent:9000", line["text"] + ":" + Convert.ToDecimal(line["amount"]).ToString("0", CultureInfo.InvariantCulture));
        }

        [Fact]
        public void TextHiddenFromItsHeaderMenuIsStoredHiddenAndTheColumnChooserShowsItAgain()
        {
            // Hide is not offered on a mandatory column nor on the captionless delete column; a right-click sorts nothing.
            Assert.Equal(new[] { "Customize columns" }, RightClickHeader("account").Select(i => i.Caption));
            // DeleteRow is the captionless delete column.
            Assert.Equal(new[] { "Customize columns" }, RightClickHeader("DeleteRow").Select(i => i.Caption));
            var menu = RightClickHeader("text");
            Assert.Equal(new[] { "Hide column", "Customize columns" }, menu.Select(i => i.Caption));
            Assert.Null(Grid.SortedColumn);
            // Reads the stored Visible flag of the column whose name ends in "_text", under the
            // invoices' current tree item.
            var stored = new Func<bool>(() => _session.EditColumnProperties.GetProperties(_session.Invoices.CurrentTreeItem).Single(p => p.ColumnName.EndsWith("_text")).Visible);
            // The menu is not drawn, so an item is chosen by calling the Click delegate held in
            // its private field.
            var choose = new Action<DXMenuItem>(i => ((EventHandler)typeof(DXMenuItem).GetField("Click", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(i))(i, EventArgs.Empty));

            // menu[0] is "Hide column".
            choose(menu[0]);
            Assert.False(View.Columns["text"].Visible);
            Assert.False(stored());

            // The chooser, titled by the program, lists Text; a double-click shows it again; leaving the invoices closes it.
            choose(menu[1]);
            Assert.Equal(_session.Translate.GetText("ACCOUNTING_CUSTOMIZATION_FORM"), View.CustomizationForm.Text);
            // The chooser's single ListBox lists the hidden columns, which here is only Text.
            var hidden = View.CustomizationForm.Controls.OfType<ListBox>().Single();
            Assert.Equal(new[] { "Text" }, hidden.Items.Cast<object>().Select(c => c.ToString()));
            hidden.SelectedIndex = 0;
            Ui.Raise(hidden, "OnDoubleClick", EventArgs.Empty);
            Assert.True(View.Columns["text"].Visible);
            Assert.True(stored());
            _lines.HideCustomizationForm();
            Assert.Null(View.CustomizationForm);
        }

        [Fact]
        public void TheDeleteButtonOfALineDeletesItOnceTheUserSaysYes()
        {
            var view = View;
            // Row 0's DeleteRow cell is focused and its editor opened, so the line's delete button
            // can be pressed.
            view.FocusedRowHandle = 0;
            view.FocusedColumn = view.Columns.Single(c => c.FieldName == "DeleteRow");
            view.ShowEditor();
            var button = (ButtonEdit)view.ActiveEditor;

            // No leaves the line stored, and Yes removes it from both the store and the grid.
            Answer(DialogResult.No);
            button.PerformClick(button.Properties.Buttons[0]);
            Assert.Single(SavedLines());

            Answer(DialogResult.Yes);
            button.PerformClick(button.Properties.Buttons[0]);
            Assert.Empty(SavedLines());
            Assert.Equal(0, view.DataRowCount);
        }

        [Fact]
        public void AnEditedLineIsStoredWhenTheLinesAreSavedAndWhenAnotherLineIsClicked()
        {
            var view = View;
            view.FocusedRowHandle = 0;
            Type("amount", "10000");
            _lines.TrySave(false);   // as Approve does first

            view.AddNewRow();
            foreach (var (column, value) in new[] { ("account", "2750"), ("amount", "2500"), ("text", "Fees") })
            {
                Type(column, value);
                Assert.True(view.CloseEditor());
            }
            // UpdateCurrentRow commits the new line, which becomes row 1 and is then focused for
            // its amount to be changed.
            Assert.True(view.UpdateCurrentRow());
            view.FocusedRowHandle = 1;
            Type("amount", "2400");
            // Clicking a cell on another row stores row 1's pending 2400.
            Click(0, "text");

            Assert.Equal(new[] { "2200:10000", "2750:2400" }, SavedLines().Select(l => l["account"] + ":" + Convert.ToDecimal(l["amount"]).ToString("0", CultureInfo.InvariantCulture)));
        }

        [Fact]
        public void AnAccountEditedInTheSortedLinesIsStoredOnItsOwnLine()
        {
            var view = View;
            view.AddNewRow();
            Type("account", "3100");
            Assert.True(view.CloseEditor());
            Type("amount", "100");
            Assert.True(view.UpdateCurrentRow());
            Click(-1, "account");   // sorted by account: 2200 (line 1), 3100 (line 2)

            view.FocusedRowHandle = 0;
            Type("account", "7220");
            Click(1, "text");       // line 2, which the sort has moved up as line 1 went down

            Assert.Equal("3100", view.GetFocusedRowCellValue("account"));
            Assert.Equal(new[] { "1:7220", "2:3100" }, SavedLines().Select(l => l["lineno"] + ":" + l["account"]).OrderBy(l => l));
        }

        /// <summary>A new line with an account that is not allowed, refused by a click on line 1 with its amount still in the editor.</summary>
        void RefuseNewLine()
        {
            View.AddNewRow();
            Type("account", "9999");
            Assert.True(View.CloseEditor());
            // The amount is left open in the editor when row 0 is clicked.
            Type("amount", "250");
            Click(0, "amount");
        }

        [Fact]
        public void ARefusedLineCorrectedIsSavedWhenAnotherLineIsClicked()
        {
            var view = View;
            // The mark stands on the refused line, not on the one clicked.
            RefuseNewLine();
            // Row 0 carries no error and row 1 does, and the row still cannot be committed.
            Assert.Equal("", Grid.Rows[0].Cells["account"].ErrorText);
            Assert.NotEqual("", Grid.Rows[1].Cells["account"].ErrorText);
            Assert.False(view.UpdateCurrentRow());

            // The corrected account is typed into the refused line, which still has the focus.
            Type("account", "2750");
            Click(0, "text");

            Assert.Equal(new[] { "2200", "2750" }, SavedLines().Select(l => (string)l["account"]).OrderBy(a => a));
            Assert.False(view.HasColumnErrors);
        }

        [Fact]
        public void ARefusedNewLineIsDroppedByEscThenEscAgain()
        {
            var view = View;
            RefuseNewLine();
            // The account is typed again so that an editor is open for the first Esc.
            Type("account", "9999");

            // Esc as the keyboard gives it, to the open editor else the grid: it closes the editor, drops the line, then does nothing.
            var esc = typeof(Control).GetMethod("ProcessDialogKey", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
            esc.Invoke(view.ActiveEditor, new object[] { Keys.Escape });
            Assert.Null(view.ActiveEditor);
            Assert.True(view.HasColumnErrors);
            // The first Esc to the grid drops the new line, and the second changes nothing.
            for (int i = 0; i < 2; i++) esc.Invoke(Grid, new object[] { Keys.Escape });
            Application.DoEvents();

            Assert.False(view.HasColumnErrors);
            // Only 1001's own line is left, with the focus on it.
            Assert.Equal(1, Grid.Rows.Count);
            Assert.Equal(0, view.FocusedRowHandle);
            Assert.Equal(new[] { "2200" }, SavedLines().Select(l => (string)l["account"]));
        }
    }
}
