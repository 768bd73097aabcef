/*
 * A dialog that hosts the single-template editor control and maps the editor's close request to
 * DialogResult OK when saving and Cancel otherwise. Before the form closes, the editor's CanClose
 * decides whether closing may go on, based on whether the result is OK. Escape cancels, Ctrl+S
 * closes with OK and F1 opens help. Only Initialize(Guid) subscribes to language changes, and
 * Dispose removes that handler.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Syveza;
using AccountingTemplateEntity = Syveza.Entities.AccountingTemplate;

namespace SyveZa.BFOnline.AccountingTemplate
{
    public class frmAccountingTemplate : Form
    {
        private ctrlAccountingTemplate ctlAccTemplate;
        private System.ComponentModel.IContainer components = null;

        public frmAccountingTemplate()
        {
            InitializeComponent();
            setCaptions();
        }

        private void ctlAccTemplate_onClose(bool Save)
        {
            DialogResult = Save ? DialogResult.OK : DialogResult.Cancel;
            Close();
        }

        /// <summary>
        /// Closing with OK or Cancel, by any route, is stopped here when the editor refuses; the
        /// dialog then stays open.
        /// </summary>
        private void frmAccountingTemplate_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (!ctlAccTemplate.CanClose(DialogResult == DialogResult.OK))
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// KeyPreview is on, so the form sees these keys before the editor control does.
        /// </summary>
        private void frmAccountingTemplate_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Escape:
                    DialogResult = DialogResult.Cancel;
                    Close();
                    break;
                case Keys.S:
                    if (e.Control)
                    {
                        DialogResult = DialogResult.OK;
                        Close();
                    }
                    break;
                case Keys.F1:
                    SharedSession.Session.AppHelp.Displayhelp(this.Name);
                    break;
            }
        }

        private void Translate_onLanguageChanged()
        {
            setCaptions();
        }

        public AccountingTemplateEntity Template
        {
            get { return ctlAccTemplate.Template; }
        }

        /// <summary>
        /// This overload only passes the entity to the editor; captions set at construction stay
        /// until the language changes.
        /// </summary>
        public void Initialize(AccountingTemplateEntity item)
        {
            ctlAccTemplate.Initialize(item);
        }

        /// <summary>
        /// Removing before adding keeps one language handler even if Initialize is called again.
        /// </summary>
        public void Initialize(Guid id)
        {
            SharedSession.Session.Translate.onLanguageChanged -= new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);
            SharedSession.Session.Translate.onLanguageChanged += new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);
            setCaptions();
            ctlAccTemplate.Initialize(id);
        }

        private void setCaptions()
        {
            this.Text = SharedSession.Session.Translate.GetText("TEMPLATE_MAINTAIN_DIALOG");
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            if (disposing)
                SharedSession.Session.Translate.onLanguageChanged -= new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.ctlAccTemplate = new ctrlAccountingTemplate();
            this.SuspendLayout();
            //
            // ctlAccTemplate
            //
            this.ctlAccTemplate.Dock = DockStyle.Fill;
            this.ctlAccTemplate.Location = new Point(0, 0);
            this.ctlAccTemplate.Name = "ctlAccTemplate";
            this.ctlAccTemplate.Size = new Size(999, 541);
            this.ctlAccTemplate.TabIndex = 0;
            this.ctlAccTemplate.onClose += new CloseEventHandler(this.ctlAccTemplate_onClose);
            //
            // frmAccountingTemplate
            //
            this.AutoScaleMode = AutoScaleMode.Inherit;
            this.ClientSize = new Size(999, 541);
            this.Controls.Add(this.ctlAccTemplate);
            this.KeyPreview = true;
            this.Name = "frmAccountingTemplate";
            this.ShowIcon = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "frmAccountingTemplate";
            this.FormClosing += new FormClosingEventHandler(this.frmAccountingTemplate_FormClosing);
            this.KeyDown += new KeyEventHandler(this.frmAccountingTemplate_KeyDown);
            this.ResumeLayout(false);
        }
    }
}
