/*
 * Edits a custom-list template header through a name box, a private/public radio group whose item
 * values are 0 and 1, and a use-amount check box. Setting Template stores the header and pushes
 * its fields into the controls. Reading Template copies the controls back into that same stored
 * instance and returns it. Initialize resets the selection to private, so it belongs before a
 * template is loaded.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace SyveZa.BatchFlow4.Controls.CustomListTemplate.Controls
{
    public partial class CreateTemplate : DevExpress.XtraEditors.XtraUserControl
    {
        /// <summary>
        /// Border colour restored once a name is entered; captured after designer setup and again
        /// in Initialize.
        /// </summary>
        private System.Drawing.Color _defaultBorderColor;
        /// <summary>
        /// Set only by enableOnlyPublic; when true, getInfo ignores the radio group and reports
        /// public.
        /// </summary>
        private bool overridePublic { get; set; } = false;
        public bool EditMode { get; set; } = false;

        private Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader _template = new Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader();

        public CreateTemplate()
        {
            InitializeComponent();

            _defaultBorderColor = txtTemplateName.Properties.Appearance.BorderColor;
        }
        public void Initialize()
        {
            int index = 0;

            // Value 1 is the public item, so this is the index of the public option.
            index = rgTemplateType.Properties.Items.GetItemIndexByValue((short)1);
            // The public option stays selectable only with execute rights on this permission; the
            // private option is never disabled here.
            if (Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("CUSTOMLIST_TEMPLATE_PUBLIC").Execute)
            {
                rgTemplateType.Properties.Items[index].Enabled = true;
            }
            else
            {
                rgTemplateType.Properties.Items[index].Enabled = false;
            }

            setCaptions();

            // Selects private as the default; a template assigned afterwards through Template
            // overrides this.
            index = rgTemplateType.Properties.Items.GetItemIndexByValue((short)0);
            rgTemplateType.EditValue = 0;
            rgTemplateType.SelectedIndex = index;

            _defaultBorderColor = txtTemplateName.Properties.Appearance.BorderColor;
        }
        private void setCaptions()
        {
            lblTemplateType.Text = Syveza.SharedSession.Session.Translate.GetText("LISTTEMPLATE_TYPE");
            lblTemplateName.Text = Syveza.SharedSession.Session.Translate.GetText("TEMPLATE_NAME");
            lblUseAmount.Text = Syveza.SharedSession.Session.Translate.GetText("TEMPLATE_UseAmount");

            int index = rgTemplateType.Properties.Items.GetItemIndexByValue((short)0);
            rgTemplateType.Properties.Items[index].Description = Syveza.SharedSession.Session.Translate.GetText("TEMPLATETYPE_PRIVATE");
            index = rgTemplateType.Properties.Items.GetItemIndexByValue((short)1);
            rgTemplateType.Properties.Items[index].Description = Syveza.SharedSession.Session.Translate.GetText("TEMPLATETYPE_PUBLIC");
        }

        public Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader Template
        {
            get
            {
                // Each read refreshes _template from the controls, so callers see the current
                // edits.
                getInfo();
                return _template;
            }
            set
            {
                _template = value;
                setInfo();
            }
        }
        private void getInfo()
        {
            _template.Name = txtTemplateName.Text;

            // Convert.ToBoolean maps 0 to false and any other value, such as 1, to true.
            if (!overridePublic)
                _template.IsPublic = System.Convert.ToBoolean(rgTemplateType.EditValue);
            else
                _template.IsPublic = true;

            _template.UseAmount = chkUseAmount.Checked;
        }
        private void setInfo()
        {
            txtTemplateName.Text = _template.Name;
            rgTemplateType.EditValue = (_template.IsPublic ? 1 : 0);
            // The index can mirror the value because the private item is first and the public item
            // second.
            rgTemplateType.SelectedIndex = (_template.IsPublic ? 1 : 0);
            chkUseAmount.Checked = _template.UseAmount;
        }

        public void SetFocusName()
        {
            txtTemplateName.Focus();
            txtTemplateName.Properties.Appearance.BorderColor = System.Drawing.Color.Red;
        }

        private void txtTemplateName_Leave(object sender, EventArgs e)
        {
            // Any non-empty text, even spaces, restores the default border; empty text sets it
            // red.
            if (txtTemplateName.Text.Length > 0)
                txtTemplateName.Properties.Appearance.BorderColor = _defaultBorderColor;
            else
            {
                txtTemplateName.Properties.Appearance.BorderColor = System.Drawing.Color.Red;
            }
        }

        public void enableOnlyPublic()
        {
            overridePublic = true;
            // Hides the type row and the use-amount row, leaving only the name row visible.
            tpMain.Rows[0].Visible = false;
            tpMain.Rows[2].Visible = false;
        }

        internal void SetTemplateToPublic()
        {
            _template.IsPublic = true;
            // The radio must change too, because the next Template read copies IsPublic back from
            // it.
            rgTemplateType.EditValue = 1;
            rgTemplateType.SelectedIndex = 1;
        }
    }
}
