/*
 * Hosts the template-header editor above a list of template lines and saves both. SelectedTemplate
 * must be set before Initialize, which binds the line list to the template's id and loads the
 * header into the editor. Saving stores the lines and refuses an empty template. It then merges
 * into a same-named template of the same vendor and visibility, or updates the header, and raises
 * SaveAndCloseEvent on success.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.CustomList;

namespace SyveZa.BatchFlow4.Controls.CustomListTemplate.Controls
{
    public partial class ctrlEditTemplate : UserControl
    {
        private Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader _selectedTemplate;

        /// <summary>
        /// Holds the last SaveAndClose result; the empty-template refusal leaves it unchanged.
        /// </summary>
        public bool IsSaved { get; set; } = false;

        public Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader SelectedTemplate
        {
            get => _selectedTemplate;
            internal set => _selectedTemplate = value;
        }

        /// <summary>
        /// Raised only after an update or merge that the API reports as successful.
        /// </summary>
        public System.EventHandler SaveAndCloseEvent;

        public ctrlEditTemplate()
        {
            InitializeComponent();

            btnClose.Text = Syveza.SharedSession.Session.Translate.GetText("SAVE_AND_CLOSE");

            btnClose.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);
            // Clearing the layout's style controller lets the flat style set just above apply to
            // the button.
            btnClose.StyleController = null;
        }

        public void Initialize()
        {
            ctrlCustomList1.AllowAttachmentColumn = false;
            ctrlCustomList1.Initialize(Syveza.SharedSession.Session, new string[1] { "Kontering" });
            // SelectedTemplate must already be set; its id ties the line list to this template.
            ctrlCustomList1.Item = _selectedTemplate.Id;

            ctrlCustomList1.DisableTopLine();

            // The editor's Initialize resets it to private, so the template is assigned after it
            // to keep its own type.
            createTemplate1.Initialize();
            createTemplate1.EditMode = true;
            createTemplate1.Template = _selectedTemplate;
        }

        public bool SaveAndClose()
        {
            // The line list is saved before the empty check and before any header change.
            ctrlCustomList1.TrySave(true);
            if (!hasTemplateLines())
            {
                MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("CANT_CREATE_EMPTY_TEMPLATE"), Syveza.SharedSession.Session.Translate.GetText("WARNING"));
                return false;
            }

            bool result = false;

            List<Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader> profiles = Syveza.SharedSession.Session.ApiClient.CustomList_Template_GetByVendor(createTemplate1.Template.VendorNo, createTemplate1.Template.Profile);
            // A duplicate is a template with another id but the same visibility, vendor and name,
            // ignoring case. Each Template read also re-reads the editor's controls.
            Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader duplicatTemplate = profiles.Where(x => x.Id != createTemplate1.Template.Id && x.IsPublic == createTemplate1.Template.IsPublic && x.VendorNo == createTemplate1.Template.VendorNo && x.Name.ToLower() == createTemplate1.Template.Name.ToLower()).FirstOrDefault();
            if (duplicatTemplate != null)
            {
                DialogResult dialogResult = MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("CUSTOMLIST_TEMPLATE_CREATE_DUBLICATE_MESSAGE"), Syveza.SharedSession.Session.Translate.GetText("CUSTOMLIST_TEMPLATE_CREATE_DUBLICATE_CAPTION"), MessageBoxButtons.YesNo);
                // Yes adds the lines of the edited template to the existing one, then deletes the
                // edited one by its id. No deletes the edited template and result stays false.
                if (dialogResult == DialogResult.Yes)
                {
                    // Success here is any non-null reply from the add call; the delete result is
                    // not checked.
                    result = Syveza.SharedSession.Session.ApiClient.CustomList_Template_Add(duplicatTemplate, createTemplate1.Template.Id) != null;
                    Syveza.SharedSession.Session.ApiClient.CustomList_Template_Delete(createTemplate1.Template.Id);
                }
                else
                {
                    Syveza.SharedSession.Session.ApiClient.CustomList_Template_Delete(createTemplate1.Template.Id);
                }
            }
            else
            {
                // Only id, name, use-amount and visibility are sent, and the update is keyed by
                // the selected template's id.
                result = Syveza.SharedSession.Session.ApiClient.CustomList_Template_Update(_selectedTemplate.Id, new Syveza.BFOnline.Library.DTO.CustomList.TemplateHeader
                {
                    Id = createTemplate1.Template.Id,
                    Name = createTemplate1.Template.Name,
                    UseAmount = createTemplate1.Template.UseAmount,
                    IsPublic = createTemplate1.Template.IsPublic
                });
            }

            if (result == true)
            {
                EventHandler handler = SaveAndCloseEvent;
                handler?.Invoke(this, System.EventArgs.Empty);
            }

            IsSaved = result;
            return result;
        }

        internal void DefaultPublic()
        {
            // Sets the flag on the editor's stored header. The next Template read copies it back
            // from the radio group unless public-only mode is on.
            createTemplate1.Template.IsPublic = true;
        }

        public bool DeleteTemplate()
        {
            return Syveza.SharedSession.Session.ApiClient.CustomList_Template_Delete(createTemplate1.Template.Id);
        }

        public bool hasTemplateLines()
        {
            // At least two rows are needed; a count of 1 or 0 is treated as an empty template.
            if (ctrlCustomList1.GetRowCount() > 1)
                return true;
            else
                return false;
        }
        private void btnClose_Click(object sender, EventArgs e)
        {
            // The return value is dropped here; callers learn the outcome through IsSaved and
            // SaveAndCloseEvent.
            SaveAndClose();
        }
    }
}
