/*
 * Hosts a creditor editing control in a dialog window. A caller constructs it, calls one of the
 * Initialize overloads to load a creditor, then shows it. Escape, Ctrl+S and the control's onClose
 * event close it, and every close clears the control's cache.
 */
using System;
using System.Windows.Forms;

using SyveZa.BatchFlow4.Controls.Helpers;

namespace BFOnline.Creditor
{
    public class CreditorForm : Form
    {
        private CreditorControl Cred;
        private System.ComponentModel.IContainer components = null;

        public CreditorForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Loads by id, then swaps the translated caption for the creditor's name when the name is
        /// not empty.
        /// </summary>
        public void Initialize(Guid id)
        {
            SetCaptions();
            Cred.Initialize(id);
            if (Cred.Creditor.Name != "")
                this.Text = Cred.Creditor.Name;
            FormHelper.SizeToScale(this);
        }

		/// <summary>
		/// Unlike the id overload, this keeps the translated caption and skips SizeToScale.
		/// </summary>
		public void Initialize(Syveza.BFOnline.Library.DTO.CreditorInfo Item)
		{
			SetCaptions();
			Cred.Initialize(Item);
		}
		/// <summary>
		/// KeyPreview is set in InitializeComponent, so these keys reach the form even while the
		/// control has focus. Ctrl+S closes only when Save returns true.
		/// </summary>
		private void frmCreditor_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
                this.Close();

            if (e.KeyCode == Keys.S & e.Control)
            {
                if (Cred.Save())
                    this.Close();
            }

            if (e.KeyCode == Keys.F1)
                Syveza.SharedSession.Session.AppHelp.Displayhelp(this.Name);
        }

        private void SetCaptions()
        {
            this.Text = Syveza.SharedSession.Session.Translate.GetText("CREDITOR");
        }

        public Syveza.BFOnline.Library.DTO.CreditorInfo Creditor
        {
            get { return Cred.Creditor; }
        }

        /// <summary>
        /// FormClosing clears the cache again, so this path clears it twice.
        /// </summary>
        private void Cred_onClose(object sender, EventArgs e)
		{
			Cred.ClearCache();
			this.Close();
        }

		private void CreditorForm_FormClosing(object sender, FormClosingEventArgs e)
		{
			Cred.ClearCache();
		}

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.Cred = new CreditorControl();
            this.SuspendLayout();
            // 
            // Cred
            // 
            this.Cred.AutoSize = true;
            this.Cred.Dock = DockStyle.Fill;
            this.Cred.Location = new System.Drawing.Point(0, 0);
            this.Cred.Name = "Cred";
            this.Cred.Size = new System.Drawing.Size(842, 604);
            this.Cred.TabIndex = 0;
            this.Cred.onClose += new EventHandler(this.Cred_onClose);
            // 
            // CreditorForm
            // 
            this.AutoScaleMode = AutoScaleMode.Inherit;
            this.ClientSize = new System.Drawing.Size(842, 604);
            this.Controls.Add(this.Cred);
            this.KeyPreview = true;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(499, 439);
            this.Name = "CreditorForm";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "frmCreditor";
            this.FormClosing += new FormClosingEventHandler(this.CreditorForm_FormClosing);
            this.KeyDown += new KeyEventHandler(this.frmCreditor_KeyDown);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
	}
}
