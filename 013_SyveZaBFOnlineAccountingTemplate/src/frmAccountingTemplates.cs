/*
 * A dialog that lists accounting templates and returns the one the user chooses through the public
 * SelectedTemplate field with DialogResult OK. Initialize sets search mode and a search string,
 * such as a creditor number, on the list control and subscribes to language changes so the
 * captions follow the current language. Keyboard shortcuts add a template (Ctrl+N or Insert, only
 * with write permission), edit the selected one (F2), cancel (Escape) or open help (F1). When the
 * list control reports a choice, the form closes with OK only if a template was really selected.
 * Dispose removes the language handler.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Syveza;
using Syveza.Entities;
using SyveZa.BatchFlow4.Controls.Helpers;
using AccountingTemplateEntity = Syveza.Entities.AccountingTemplate;

namespace SyveZa.BFOnline.AccountingTemplate
{
    public class frmAccountingTemplates : Form
    {
        internal StatusStrip StatusStrip1;
        internal ToolStripStatusLabel lblShk;
        internal ctrlAccountingTemplates templates;

        /// <summary>
        /// Stays null unless the list reports a selection; callers read it after ShowDialog returns
        /// OK.
        /// </summary>
        public AccountingTemplateEntity SelectedTemplate = null;
        private System.ComponentModel.IContainer components = null;

        public frmAccountingTemplates()
        {
            InitializeComponent();
            FormHelper.SizeToScale(this);
        }

        public void Initialize(bool searchMode, string searchString)
        {
            setCaptions();
            // The handler is registered once per form and removed when the form is disposed.
            SharedSession.Session.Translate.onLanguageChanged -= new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);
            SharedSession.Session.Translate.onLanguageChanged += new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);
            templates.SearchMode = searchMode;
            templates.Initialize(searchString);
        }

        private void Translate_onLanguageChanged()
        {
            setCaptions();
        }

        private void setCaptions()
        {
            this.Text = SharedSession.Session.Translate.GetText("TEMPLATES");
            lblShk.Text = SharedSession.Session.Translate.GetText("SHK_ADD_EDIT");
        }

        private void frmAccountingTemplates_Load(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// The checks are independent ifs, so each key is tested against every shortcut; KeyPreview
        /// lets the form see them before the list control.
        /// </summary>
        private void frmAccountingTemplates_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
            {
                DialogResult = DialogResult.Cancel;
                Close();
            }
            if (e.KeyCode == Keys.N && e.Control)
                addTemplate();
            if (e.KeyCode == Keys.Insert)
                addTemplate();
            if (e.KeyCode == Keys.F2)
                templates.EditSelected();
            if (e.KeyCode == Keys.F1)
                SharedSession.Session.AppHelp.Displayhelp(this.Name);
        }

        /// <summary>
        /// Without write permission on TEMPLATES this does nothing. After the editor closes, the
        /// list is reloaded with an empty search string, so the search string given to Initialize
        /// is not applied again.
        /// </summary>
        private void addTemplate()
        {
            if (!SharedSession.Session.AccessControl.Permissions.GetPermission("TEMPLATES").Write)
                return;

            AccountingTemplateEntity template = new AccountingTemplateEntity(ref SharedSession.Session);
            frmAccountingTemplate form = new frmAccountingTemplate();
            form.Initialize(template);
            form.ShowDialog();
            templates.Initialize("");
        }

        /// <summary>
        /// A null selection leaves the dialog open. Any failure is reported and the dialog stays
        /// open.
        /// </summary>
        private void templates_onSelectedTemplate()
        {
            try
            {
                SelectedTemplate = templates.SelectedTemplate;
                if (SelectedTemplate != null)
                {
                    DialogResult = DialogResult.OK;
                    Close();
                }
            }
            catch (Exception ex)
            {
                SharedSession.Session.Exceptions.Report("frmAccountingTemplates.onSelectedTemplate()", ex);
            }
        }

        /// <summary>
        /// Removes the language handler added in Initialize, so the session does not keep calling a
        /// disposed form.
        /// </summary>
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
            this.StatusStrip1 = new StatusStrip();
            this.lblShk = new ToolStripStatusLabel();
            this.templates = new ctrlAccountingTemplates();
            this.StatusStrip1.SuspendLayout();
            this.SuspendLayout();
            //
            // StatusStrip1
            //
            this.StatusStrip1.Items.AddRange(new ToolStripItem[] { this.lblShk });
            this.StatusStrip1.Location = new Point(0, 426);
            this.StatusStrip1.Name = "StatusStrip1";
            this.StatusStrip1.Size = new Size(587, 22);
            this.StatusStrip1.TabIndex = 2;
            this.StatusStrip1.Text = "StatusStrip1";
            //
            // lblShk
            //
            this.lblShk.Name = "lblShk";
            this.lblShk.Size = new Size(121, 17);
            this.lblShk.Text = "ToolStripStatusLabel1";
            //
            // templates
            //
            this.templates.Creditor = "";
            this.templates.Dock = DockStyle.Fill;
            this.templates.Location = new Point(0, 0);
            this.templates.Name = "templates";
            this.templates.SearchMode = false;
            this.templates.Size = new Size(587, 426);
            this.templates.TabIndex = 0;
            this.templates.onSelectedTemplate += new AccountingTemplateSelectedEventHandler(this.templates_onSelectedTemplate);
            //
            // frmAccountingTemplates
            //
            this.AutoScaleMode = AutoScaleMode.Inherit;
            this.ClientSize = new Size(587, 448);
            this.Controls.Add(this.templates);
            this.Controls.Add(this.StatusStrip1);
            this.KeyPreview = true;
            this.Name = "frmAccountingTemplates";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "frmAccountingTemplates";
            this.Load += new EventHandler(this.frmAccountingTemplates_Load);
            this.KeyDown += new KeyEventHandler(this.frmAccountingTemplates_KeyDown);
            this.StatusStrip1.ResumeLayout(false);
            this.StatusStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
