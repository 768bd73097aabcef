/*
 * Dialog around one CreditorsControl for listing, searching and picking creditors. Callers
 * construct it and must then call Initialize, which sets the translated texts and the search mode
 * and loads the list. Because KeyPreview is on, the form's KeyDown handler sees shortcut keys
 * before the focused child control. Adding a creditor opens CreditorForm and then reloads the
 * list. The control's selection event closes the dialog with OK when a creditor is chosen; a
 * failure there is reported rather than thrown.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using SyveZa.BatchFlow4.Controls.Helpers;

namespace BFOnline.Creditor
{
    /// <summary>
    /// Dialog that hosts one CreditorsControl to browse and search creditors. In search mode,
    /// choosing a creditor closes it with OK and sets SelectedCreditor.
    /// </summary>
    public class CreditorsForm : Form
    {
        internal StatusStrip StatusStrip1;
        internal ToolStripStatusLabel lblShk;
        internal CreditorsControl Creds;

        /// <summary>
        /// Set only when a creditor is picked; stays null on Escape.
        /// </summary>
        public Syveza.BFOnline.Library.DTO.CreditorInfo SelectedCreditor = null;
        private System.ComponentModel.IContainer components = null;

        public CreditorsForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// SearchMode is set before the list loads with the search string.
        /// </summary>
        public void Initialize(bool searchMode, string searchString)
        {
            // Texts come from the session's translations; InitializeComponent only sets
            // placeholder captions.
            this.Text = Syveza.SharedSession.Session.Translate.GetText("CREDITORS");
            lblShk.Text = Syveza.SharedSession.Session.Translate.GetText("SHK_ADD_EDIT");
            Creds.SearchMode = searchMode;
            Creds.Initialize(searchString);
            // Scaling is applied after the list has loaded.
            FormHelper.SizeToScale(this);
        }

        /// <summary>
        /// The key checks are separate ifs, so each pressed key is tested against every shortcut.
        /// </summary>
        private void CreditorsForm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
            {
                DialogResult = DialogResult.Cancel;
                Close();
            }
            // Ctrl+N and Insert both add a creditor; without write permission nothing happens.
            if (e.KeyCode == Keys.N && e.Control)
                AddCreditor();
            if (e.KeyCode == Keys.Insert)
                AddCreditor();
            // F2 edits whichever creditor the control has selected.
            if (e.KeyCode == Keys.F2)
                Creds.EditSelected();
            // Help is looked up by the form's Name, "CreditorsForm".
            if (e.KeyCode == Keys.F1)
                Syveza.SharedSession.Session.AppHelp.Displayhelp(this.Name);
        }

        /// <summary>
        /// The list is reloaded whatever the dialog returned, so a newly saved creditor shows up.
        /// </summary>
        private void AddCreditor()
        {
            // Only the CREDITORS permission's Write flag is checked; read-only users get no
            // dialog.
            if (!Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("CREDITORS").Write)
                return;

            CreditorForm f = new CreditorForm();
            f.Initialize(new Syveza.BFOnline.Library.DTO.CreditorInfo());
            f.ShowDialog(this);
            // Reloading with an empty string also drops any search text passed to Initialize.
            Creds.Initialize("");
        }

        private void Creds_onSelectedCreditor(object sender, EventArgs e)
        {
            try
            {
                SelectedCreditor = Creds.SelectedCreditor;
                // A null selection keeps the dialog open.
                if (SelectedCreditor != null)
                {
                    DialogResult = DialogResult.OK;
                    Close();
                }
            }
            catch (Exception ex)
            {
                // The error is reported under this method's name and the dialog stays open.
                Syveza.SharedSession.Session.Exceptions.Report("CreditorsForm.Creds_onSelectedCreditor()", ex);
            }
        }

        protected override void Dispose(bool disposing)
        {
            // InitializeComponent never creates components, so the null check keeps this from
            // throwing.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.StatusStrip1 = new StatusStrip();
            this.lblShk = new ToolStripStatusLabel();
            this.Creds = new CreditorsControl();
            this.StatusStrip1.SuspendLayout();
            this.SuspendLayout();
            //
            // StatusStrip1
            //
            this.StatusStrip1.Items.AddRange(new ToolStripItem[] { this.lblShk });
            this.StatusStrip1.Location = new Point(0, 345);
            this.StatusStrip1.Name = "StatusStrip1";
            this.StatusStrip1.Size = new Size(836, 22);
            this.StatusStrip1.TabIndex = 1;
            this.StatusStrip1.Text = "StatusStrip1";
            //
            // lblShk
            //
            this.lblShk.Name = "lblShk";
            this.lblShk.Size = new Size(111, 17);
            this.lblShk.Text = "ToolStripStatusLabel1";
            //
            // Creds
            //
            this.Creds.Dock = DockStyle.Fill;
            this.Creds.Location = new Point(0, 0);
            this.Creds.Name = "Creds";
            this.Creds.Size = new Size(836, 345);
            this.Creds.TabIndex = 0;
            this.Creds.onSelectedCreditor += new EventHandler(this.Creds_onSelectedCreditor);
            //
            // CreditorsForm
            //
            this.AutoScaleMode = AutoScaleMode.Inherit;
            this.ClientSize = new Size(836, 367);
            this.Controls.Add(this.Creds);
            this.Controls.Add(this.StatusStrip1);
            this.KeyPreview = true;
            this.MinimizeBox = false;
            this.Name = "CreditorsForm";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "CreditorsForm";
            this.KeyDown += new KeyEventHandler(this.CreditorsForm_KeyDown);
            this.StatusStrip1.ResumeLayout(false);
            this.StatusStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
