/*
 * Signs in to company 20001 with the Danish culture and checks that its DBTYPE is CONTRACTARCHIVE.
 * It then shows a MasterControl on a form for each test and drives the contract list, the details
 * editor and the alarms through its child controls. The helpers find controls by walking the tree
 * from _master. Press delivers keys through Mono's X11 driver so the focused control and its form
 * handle them. Dispose closes the form, clears the invoice caches and disposes the server fixture.
 */
using System;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Syveza.Tests.Shared;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinGrid;
using Syveza;
using Xunit;

namespace ContractArchive.Tests
{
    /// <summary>
    /// The contract archive company 20001, opened as the company selection opens it, against
    /// the server stand-in with fresh data.
    /// </summary>
    public partial class ContractJobTests : IDisposable
    {
        /// <summary>
        /// This is the id of the row opened from the list; it is read back as the saved C-100
        /// contract.
        /// </summary>
        static readonly Guid Cleaning = new Guid("88888888-0000-0000-0000-000000020001");
        /// <summary>
        /// xUnit builds a new class instance for each test, so each test gets its own fixture and
        /// data.
        /// </summary>
        readonly ServerFixture _server = new ServerFixture();
        readonly Form _form = new Form { ShowInTaskbar = false, Size = new Size(1200, 700) };
        readonly MasterControl _master = new MasterControl();
        readonly Session _session;

        public ContractJobTests()
        {
            // The thread uses the Danish culture for the rest of the test.
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("da-DK");
            _session = _server.SignIn("20001");
            // Fails early unless the signed-in company is a contract archive.
            Assert.Equal("CONTRACTARCHIVE", _session.Configuration.GetKeyValue("DBTYPE"));

            // The master stays hidden while Initialize runs and is docked and shown afterwards.
            _master.Visible = false;
            _master.Initialize();
            _master.Dock = DockStyle.Fill;
            _master.Visible = true;
            _form.Controls.Add(_master);
            _form.Show();
            // DoEvents lets the form show and lay out its controls before any test reads them.
            Application.DoEvents();
        }

        public void Dispose()
        {
            // The form and its controls are disposed before the caches and the server they read
            // from.
            _form.Dispose();
            _session.Invoices.ClearAllCache();
            _server.Dispose();
        }

        /// <summary>
        /// Depth-first, parent before children. A panel holding a grid gives [panel, grid] and then
        /// whatever the grid itself contains.
        /// </summary>
        static Control[] All(Control c) => c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(All(x))).ToArray();
        /// <summary>
        /// Single throws unless exactly one control of type T is under the master.
        /// </summary>
        T One<T>() where T : Control => All(_master).OfType<T>().Single();
        ItemDetails Details => One<ItemDetails>();
        TextBox[] Editors => All(Details).OfType<TextBox>().ToArray();   // in the fields' order
        /// <summary>
        /// The contract numbers, in the grid's row order.
        /// </summary>
        object[] ContractNumbers => One<UltraGrid>().Rows.Select(r => r.Cells["ContractNo"].Value).ToArray();
        /// <summary>
        /// Each alarm's title is the text of the single group box inside it.
        /// </summary>
        string[] Alarms => All(One<DesktopAlarmControl>()).OfType<AlarmItemControl>().Select(a => All(a).OfType<UltraGroupBox>().Single().Text).ToArray();

        void Save()
        {
            ((Button)Details.Controls.Find("btnSave", true).Single()).PerformClick();
            ((Button)Details.Controls.Find("btnClose", true).Single()).PerformClick();
            // Pumps messages so the list and alarms update after the close.
            Application.DoEvents();
        }

        [Fact]
        public void TheListAndAlarmsShowAndAContractOpensFromTheListIsEditedAndSaved()
        {
            Assert.Equal(new object[] { "C-100", "C-101" }, ContractNumbers);
            // Renegotiation in 20 and termination in 35 days; expiry (65) and the other contract are further off.
            Assert.Equal(new[] { "C-100 - Rengoering Nord ApS", "C-100 - Rengoering Nord ApS" }, Alarms);

            var grid = One<UltraGrid>();
            // Raises a double-click on row 0's ContractNo cell, which opens the details.
            Ui.Raise(grid, "OnCellDoubleClick", new DataGridViewCellEventArgs(grid.Columns["ContractNo"].Index, 0));
            Assert.True(Details.Visible);
            Assert.Equal("C-100", Editors[0].Text);
            var expires = Assert.IsType<UltraDateTimeEditor>(Editors[4]);
            // The expiry date is 65 days out, as loaded.
            Assert.Equal(DateTime.Today.AddDays(65), expires.Value);

            Editors[0].Text = "C-100a";
            // Moving the expiry to 10 days adds a third alarm for the contract.
            expires.Value = DateTime.Today.AddDays(10);
            Save();

            DataRow saved = _session.Invoices.GetItemRowById(Cleaning);
            Assert.Equal("C-100a", saved["ContractNo"]);
            Assert.Equal(DateTime.Today.AddDays(10), saved["ExpireDate"]);
            Assert.Equal("Rengoering Nord ApS", saved["VendorName"]);
            Assert.Equal(new object[] { "C-100a", "C-101" }, ContractNumbers);
            Assert.Equal(3, Alarms.Length);
        }

        [Fact]
        public void ANewContractIsAddedWithItsTypedFields()
        {
            // The New button is found by its translated caption, so the test follows the session's
            // language.
            string caption = _session.Translate.GetText("CONTRACT_New");
            All(_master).OfType<ToolStrip>().SelectMany(t => t.Items.Cast<ToolStripItem>()).Single(i => i.Text == caption).PerformClick();
            Editors[0].Text = "C-102";
            Editors[1].Text = "Lys og Lamper";
            ((UltraDateTimeEditor)Editors[4]).Value = DateTime.Today.AddDays(30);
            ((UltraNumericEditor)Editors[7]).Value = 1200.50m;
            Save();

            // The new contract is added to the end of the list.
            Assert.Equal(new object[] { "C-100", "C-101", "C-102" }, ContractNumbers);
            Assert.Contains("C-102 - Lys og Lamper", Alarms);
            // The values are checked on the DataRow behind the last grid row.
            DataRow row = ((DataRowView)One<UltraGrid>().Rows.Last().ListObject).Row;
            Assert.Equal(DateTime.Today.AddDays(30), row["ExpireDate"]);
            Assert.Equal(1200.50m, row["ContractValue"]);
        }

        /// <summary>A key as the window system gives it: to the window holding the focus, whose form sees it first.
        /// Ctrl is held in the keyboard state of Mono's X11 driver, which Control.ModifierKeys reads.</summary>
        static void Press(Keys key)
        {
            // XplatUI is an internal type, so its focus lookup is reached by reflection.
            // Control.FromHandle maps the window holding the focus to its control.
            var xplat = typeof(Control).Assembly.GetType("System.Windows.Forms.XplatUI");
            var focused = Control.FromHandle((IntPtr)xplat.GetMethod("GetFocus", BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null));
            // This is the key state table of the X11 keyboard, which Control.ModifierKeys reads.
            var keys = (byte[])typeof(Control).Assembly.GetType("System.Windows.Forms.X11Keyboard").GetField("key_state_table", BindingFlags.NonPublic | BindingFlags.Instance)
                .GetValue(typeof(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null));
            // 0x80 marks Ctrl as held when the key includes Control, and 0 otherwise.
            keys[(int)Keys.ControlKey] = (byte)((key & Keys.Control) != 0 ? 0x80 : 0);
            try
            {
                // 0x100 is WM_KEYDOWN. The wParam carries only the key code, without the modifier
                // bits.
                var m = Message.Create(focused.Handle, 0x100, (IntPtr)(int)(key & Keys.KeyCode), IntPtr.Zero);
                // PreProcessMessage lets the form handle the key first. Only a key it did not
                // handle goes to the focused control's protected WndProc.
                if (!focused.PreProcessMessage(ref m)) typeof(Control).GetMethod("WndProc", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(focused, new object[] { m });
            }
            finally { keys[(int)Keys.ControlKey] = 0; }
            Application.DoEvents();
        }

        [Fact]
        public void ADiscardedAlarmLeavesTheListForGoodAndAClickOnTheListThenGivesItTheKeys()
        {
            var first = All(One<DesktopAlarmControl>()).OfType<AlarmItemControl>().First();
            var box = All(first).OfType<UltraCheckEditor>().Single();
            // Clicking the alarm's check box discards it.
            Ui.Click(box, 3, 3);

            Assert.Single(Alarms);
            // A new alarm control loaded from the session still counts one alarm, so the discard
            // was kept.
            var fresh = new DesktopAlarmControl();
            fresh.Initialize(_session);
            Assert.Equal(1, fresh.AlarmCount);

            // The box held the focus as it left the window; a click on C-100 takes it for the list.
            var grid = One<UltraGrid>();
            var cell = grid.GetCellDisplayRectangle(grid.Columns["ContractNo"].Index, 0, false);
            // The click is placed 5 pixels inside the C-100 cell.
            Ui.Click(grid, cell.X + 5, cell.Y + 5);
            // Down moves from C-100 to the next row, C-101, which shows the list has the keys.
            Press(Keys.Down);
            Assert.Equal("C-101", grid.ActiveRow.Cells["ContractNo"].Value);
            // Ctrl+N in the list opens the details with empty fields for a new contract.
            Press(Keys.Control | Keys.N);
            Assert.True(Details.Visible);
            Assert.Equal("", Editors[0].Text);
        }
    }
}
