using DevExpress.XtraEditors;
using Syveza.BFOnline.Library.DTO;
using SyveZa.BatchFlow4.Interface.DTO;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public class ButtonAddArgs : EventArgs
    {
        public string companyName { get; set; }
        public Guid companyId { get; set; }
    }

    public class ButtonEditArgs : EventArgs
    {
        public string companyName { get; set; }
        public Guid companyId { get; set; }
        public User_Create_Template_DTO CompanyRole { get; set; }
    }

    /// <summary>
    /// One row per company a new user can be attached to: a check box, the role template to give
    /// the user there, and buttons to add a template or edit the chosen one. The rows write the
    /// choices back into userAttachments.
    /// </summary>
    public class AttachCompaniesControl : XtraUserControl
    {
        public event EventHandler<ButtonAddArgs> ButtonAddClicked;
        public event EventHandler<ButtonEditArgs> ButtonEditClicked;

        public List<UserAttachment> userAttachments { get; set; } = new List<UserAttachment>();

        /// <summary>
        /// The role editor of each company's row, by company id.
        /// </summary>
        public Dictionary<Guid, LookUpEdit> repoItems { get; } = new Dictionary<Guid, LookUpEdit>();

        public void initialize(List<UserAttachment> attachments)
        {
            if (attachments != null) userAttachments = attachments;
            Controls.Clear();
            repoItems.Clear();
            int top = 0;
            foreach (UserAttachment attachment in userAttachments)
            {
                UserAttachment row = attachment;
                // The company's name across the width, its role with the add and edit buttons below it.
                var chkCompany = new CheckEdit() { Text = row.companyName, Checked = row.isChecked, Location = new Point(0, top + 2), Width = Width - 20 };
                var lookupRole = new LookUpEdit() { Location = new Point(20, top + 26), Width = Width - 110 };
                var btnAdd = new SimpleButton() { Text = "+", Location = new Point(Width - 85, top + 26), Size = new Size(30, 24) };
                var btnEdit = new SimpleButton() { Text = "...", Location = new Point(Width - 50, top + 26), Size = new Size(30, 24) };
                lookupRole.Properties.ValueMember = "Id";
                lookupRole.Properties.DisplayMember = "Name";
                lookupRole.Properties.ShowHeader = false;
                lookupRole.Properties.NullText = Session.Translate.GetText("TEMPLATE");
                lookupRole.Properties.DataSource = row.roles;
                lookupRole.EditValue = row.selectedRole == Guid.Empty ? null : (object)row.selectedRole;

                chkCompany.CheckedChanged += (s, e) => row.isChecked = chkCompany.Checked;
                lookupRole.EditValueChanged += (s, e) => row.selectedRole = lookupRole.EditValue is Guid id ? id : Guid.Empty;
                btnAdd.Click += (s, e) => ButtonAddClicked?.Invoke(this, new ButtonAddArgs() { companyName = row.companyName, companyId = row.companyId });
                btnEdit.Click += (s, e) => ButtonEditClicked?.Invoke(this, new ButtonEditArgs()
                {
                    companyName = row.companyName,
                    companyId = row.companyId,
                    CompanyRole = row.roles?.FirstOrDefault(x => x.Id == row.selectedRole)
                });

                Controls.AddRange(new Control[] { chkCompany, lookupRole, btnAdd, btnEdit });
                repoItems[row.companyId] = lookupRole;
                top += 56;
            }
        }

        /// <summary>
        /// Gives a company's row the role list of a freshly loaded attachment, keeping the row's
        /// check and choice.
        /// </summary>
        public void UpdateRepoEditor(Guid companyId, UserAttachment attachment)
        {
            UserAttachment row = userAttachments.FirstOrDefault(x => x.companyId == companyId);
            if (row == null) return;
            row.roles = attachment.roles;
            if (repoItems.TryGetValue(companyId, out LookUpEdit lookupRole))
                lookupRole.Properties.DataSource = row.roles;
        }

        /// <summary>
        /// Chooses the template as the company's role.
        /// </summary>
        public void SetTemplate(Guid companyId, User_Create_Template_DTO template)
        {
            if (repoItems.TryGetValue(companyId, out LookUpEdit lookupRole))
                lookupRole.EditValue = template.Id;
        }
    }
}
