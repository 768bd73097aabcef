using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Syveza.BFOnline.Library.DTO.CustomList;
using SyveZa.BatchFlow4.Controls.CustomListTemplate.Controls;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.CustomListTemplate.Forms
{
    /// <summary>
    /// Names a new custom-list template. By default it is made from the lines of the current
    /// invoice for the invoice's creditor; after SetVendorNoAndCreateNew it starts empty for the
    /// given creditor. OK stores it and leaves it in createdTemplate.
    /// </summary>
    public class frmCustomlistTemplate : HostForm
    {
        private readonly CreateTemplate _createTemplate = new CreateTemplate();
        private string _vendorNo;
        private bool _createNew;

        public TemplateHeader createdTemplate { get; private set; }

        public frmCustomlistTemplate()
        {
            Host(_createTemplate, "CUSTOMLIST_TEMPLATE_CREATE");
            AddButton("CANCEL", DialogResult.Cancel);
            // The result is set only once the template is stored: Mono closes a dialog as soon as a button sets it.
            AcceptButton = AddButton("OK", DialogResult.None, (sender, e) =>
            {
                if (Save())
                    DialogResult = DialogResult.OK;
            });
        }

        public void Initialize()
        {
            _createTemplate.Initialize();
        }

        public void SetVendorNoAndCreateNew(string vendorNo)
        {
            _vendorNo = vendorNo;
            _createNew = true;
        }

        public void enableOnlyPublic()
        {
            _createTemplate.enableOnlyPublic();
            _createTemplate.SetTemplateToPublic();
        }

        private bool Save()
        {
            var session = Syveza.SharedSession.Session;
            TemplateHeader template = _createTemplate.Template;
            if (template.Name.Trim().Length == 0)
            {
                _createTemplate.SetFocusName();
                return false;
            }
            // The template belongs to the custom list shown on the invoice, or else to the first
            // list that takes templates.
            Profile profile = session.Invoices.CurrentCustomListProfile ?? session.ApiClient.GetListProfiles().FirstOrDefault(p => p.UseTemplate);
            template.Profile = profile.Id;
            template.UserId = session.Users.CurrentUser.Id;
            Guid itemId = Guid.Empty;
            if (_createNew)
                template.VendorNo = _vendorNo;
            else
            {
                DataRow row = session.Invoices.CurrentRow;
                template.VendorNo = row["kreditorno"].ToString();
                itemId = (Guid)row["id"];
            }
            createdTemplate = session.ApiClient.CustomList_Template_Add(template, itemId);
            return createdTemplate != null;
        }
    }
}
