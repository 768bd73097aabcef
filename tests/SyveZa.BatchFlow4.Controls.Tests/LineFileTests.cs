using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Syveza.Tests.Shared;
using SyveZa.BatchFlow4.Controls.CustomList;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    /// <summary>
    /// A file attached to an accounting line of invoice 1001: the line's attach button in ctrlCustomList and its
    /// AttachFileDialog.
    /// </summary>
    public class LineFileTests : AccountingPaneTests
    {
        static readonly Guid Line = new Guid("bbbbbbbb-0000-0000-0000-000000000001");

        public LineFileTests() : base(new Guid("88888888-0000-0000-0000-000000001001"))
        {
        }

        [Fact]
        public void TheAttachButtonStandsFirstInViewAndTheDeleteButtonLastAfterTheFocusMovesAlongTheLine()
        {
            // At this width the columns filled to it come out a pixel wider than the grid.
            _form.Width = 1070;
            Application.DoEvents();
            var view = View;
            var grid = view.GridControl;
            view.FocusedRowHandle = 0;
            view.FocusedColumn = view.Columns["text"];
            view.FocusedColumn = view.Columns["DeleteRow"];

            int y = grid.GetCellDisplayRectangle(0, 0, false).Y + 5;
            Assert.Equal("DeleteRow", view.CalcHitInfo(grid.ClientSize.Width - 5, y).Column.FieldName);
            Assert.Equal("AttachFile", view.CalcHitInfo(5, y).Column.FieldName);

            // A click on the attach cell shows its button, which opens the dialog.
            var e = new MouseEventArgs(MouseButtons.Left, 1, 5, y, 0);
            foreach (var m in new[] { "OnMouseDown", "OnMouseUp", "OnMouseClick" }) Ui.Raise(grid, m, e);
            var button = (DevExpress.XtraEditors.ButtonEdit)view.ActiveEditor;
            Assert.Equal(new[] { "AttachFileDialog: " + _session.Translate.GetText("ADD_FILES") }, Ui.Dialogs(() => button.PerformClick(button.Properties.Buttons[0])));
        }

        [Fact]
        public void AFileAttachedToALineIsKeptForTheLineAfterAMissingFileIsRefused()
        {
            string receipt = Path.Combine(_server.Data, "receipt.png");
            File.WriteAllBytes(receipt, new byte[] { 1, 2, 3 });
            var typed = new Queue<string>(new[] { Path.Combine(_server.Data, "missing.png"), receipt });
            var messages = new List<string>();
            bool busy = false;
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                // A message box is answered; the dialog gets the next file name and its OK (which may show a box).
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal && !(f is AttachFileDialog)).ToList())
                {
                    messages.Add(f.GetType().Name + ": " + f.Text);
                    f.DialogResult = DialogResult.OK;
                }
                var dialog = Application.OpenForms.OfType<AttachFileDialog>().FirstOrDefault();
                if (busy || dialog == null) return;
                if (typed.Count == 0) { dialog.DialogResult = DialogResult.Cancel; return; }
                Ui.Get<TextBox>(dialog, "_fileName").Text = typed.Dequeue();
                // Clicked once this tick has ended: Mono ticks no timer again inside its own tick.
                busy = true;
                dialog.BeginInvoke((Action)(() => { ((Button)dialog.AcceptButton).PerformClick(); busy = false; }));
            };

            var view = View;
            view.FocusedRowHandle = 0;
            view.FocusedColumn = view.Columns["AttachFile"];
            timer.Start();
            try
            {
                typeof(ctrlCustomList).GetMethod("_attachBtnInActive_ButtonClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(_lines, new object[] { null, null });
            }
            finally { timer.Dispose(); }

            // One message (the missing file), in the dialog that then took the second file.
            Assert.Equal(new[] { "MessageBoxForm: " + _session.Translate.GetText("ADD_FILES") }, messages);
            Assert.Empty(typed);
            Assert.True(_session.ApiClient.GetDocumentHasLineFile(Invoice, Line));
            var file = new Syveza.Entities.Document(_session.ApiClient.GetDocumentLineFile(Invoice, Line), ref _session);
            Assert.Equal("receipt.png", file.OrgFilename);
            Assert.False(_session.ApiClient.GetDocumentHasLineFile(Invoice, new Guid("bbbbbbbb-0000-0000-0000-000000000002")));
        }
    }
}
