using DevExpress.XtraEditors;
using Syveza.BFOnline.Library.DTO;
using System;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// Names a role template of a company, a new one or the given role, and saves it on the
    /// server. A new template gets its Id here, so the new-user dialog can choose it at once.
    /// </summary>
    public class RoleEditingControl : PopupControl
    {
        public event EventHandler<TemplateCreatedEventArgs> TemplateAddedEvent;

        public string companyName { get; set; }
        public Guid CompanyId { get; set; }
        public User_Create_Template_DTO role { get; set; }

        private readonly TextEdit txtName = new TextEdit();

        public RoleEditingControl()
        {
            AddLabel(Session.Translate.GetText("TEMPLATE_NAME"));
            AddRow(txtName);
            AddErrorLine();
            AddOkButton(Session.Translate.GetText("SAVE"), (s, e) => save());
            AddCancelButton(Session.Translate.GetText("CANCEL"), (s, e) => Detach());
        }

        public void initialize()
        {
            lblHeader.Text = Session.Translate.GetText("TEMPLATE") + ": " + companyName;
            txtName.Text = role?.Name;
        }

        private void save()
        {
            string name = (txtName.Text ?? "").Trim();
            if (name.Length == 0)
            {
                ShowError(Session.Translate.GetText("CANT_CREATE_EMPTY_TEMPLATE"));
                return;
            }

            User_Create_Template_DTO template = new User_Create_Template_DTO() { Id = role?.Id ?? Guid.NewGuid(), CompanyId = CompanyId, Name = name };
            if (!Session.ApiClient.CreateUserTemplate(CompanyId, template))
            {
                ShowError(Session.Translate.GetText("SOMETHING_WENT_WRONG"));
                return;
            }
            Detach();
            TemplateAddedEvent?.Invoke(this, new TemplateCreatedEventArgs() { companyId = CompanyId, CreatedTemplate = template });
        }
    }
}
