/*
 * Dialog for removing a user from a company. The caller sets company and user, then calls
 * initialize, which fills a documents lookup with the company's enabled, non-service users (except
 * the removed one) followed by its flows, and a replacement lookup with those users only. Remove
 * sends one request built from both choices. Success detaches the dialog and raises
 * HandleChangedEvent; failure shows an error and leaves it open. Cancel detaches it and raises
 * CloseDialogEvent.
 */
using DevExpress.XtraEditors;
using Syveza.BFOnline.Library.DTO;
using SyveZa.BatchFlow4.Interface.DTO;
using System;
using System.Collections.Generic;
using System.Linq;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// Removes a user from a company where the user still has documents in flow or sits in a flow
    /// profile: the documents go to another user or a flow profile, and another user takes the
    /// user's place in the profiles.
    /// </summary>
    public class RemoveUserFromCompanyControl : PopupControl
    {
        public event EventHandler CloseDialogEvent;
        public event EventHandler HandleChangedEvent;

        public CompanyUserSetting company { get; set; }
        public User user { get; set; }

        private readonly LookUpEdit lookupDocuments = new LookUpEdit();
        private readonly LookUpEdit lookupReplacement = new LookUpEdit();
        /// <summary>
        /// Ids of the flow entries in the documents lookup, so remove can tell a chosen flow from a
        /// chosen user.
        /// </summary>
        private readonly HashSet<Guid> _flowIds = new HashSet<Guid>();

        public RemoveUserFromCompanyControl()
        {
            AddLabel(Session.Translate.GetText("REMOVE_USER_DOCUMENTS_TO"));
            AddRow(lookupDocuments);
            AddLabel(Session.Translate.GetText("REMOVE_USER_REPLACE_WITH"));
            AddRow(lookupReplacement);
            AddErrorLine();
            AddButton(Session.Translate.GetText("REMOVE"), System.Drawing.Color.FromArgb(162, 25, 91), (s, e) => remove());
            AddCancelButton(Session.Translate.GetText("CANCEL"), (s, e) =>
            {
                Detach();
                CloseDialogEvent?.Invoke(this, e);
            });
        }

        public void initialize()
        {
            // Needs user and company set beforehand; both are read here and in the server calls
            // below.
            lblHeader.Text = Session.Translate.GetText("REMOVE_USER") + ": " + user.Name + " (" + company.CompanyName + ")";

            // The user being removed is offered neither as receiver nor as replacement.
            List<ListInfo> users = Session.ApiClient.GetCompanyUsers(company.Id)
                .Where(x => x.Enabled && !x.ServiceUser && x.UserId != user.Id)
                .Select(x => new ListInfo() { Id = x.Id, Name = x.UserInfo != null ? x.UserInfo.Name : x.UserLogin }).ToList();
            List<ListInfo> flows = Session.ApiClient.GetCompanyFlows(company.Id)
                .Select(x => new ListInfo() { Id = x.Id, Name = x.Name }).ToList();
            flows.ForEach(x => _flowIds.Add(x.Id));

            foreach (LookUpEdit lookup in new[] { lookupDocuments, lookupReplacement })
            {
                lookup.Properties.ValueMember = "Id";
                lookup.Properties.DisplayMember = "Name";
                lookup.Properties.ShowHeader = false;
            }
            // Users come first, then flows, in one list; both lists share the Id and Name fields
            // bound above.
            lookupDocuments.Properties.DataSource = users.Concat(flows).ToList();
            lookupReplacement.Properties.DataSource = users;
        }

        private void remove()
        {
            // With nothing chosen, EditValue is not a Guid, so documentsTo is Guid.Empty and the
            // request sends no receiver.
            Guid documentsTo = lookupDocuments.EditValue is Guid d ? d : Guid.Empty;
            // The one choice is split by kind. For example, flow F gives DocumentUser Empty and
            // DocumentFlow F, while user U gives DocumentUser U and DocumentFlow Empty.
            RemoveUserFromCompanyRequest request = new RemoveUserFromCompanyRequest()
            {
                DocumentUser = _flowIds.Contains(documentsTo) ? Guid.Empty : documentsTo,
                DocumentFlow = _flowIds.Contains(documentsTo) ? documentsTo : Guid.Empty,
                ReplacementUser = lookupReplacement.EditValue is Guid r ? r : Guid.Empty
            };

            // On failure the dialog stays, keeping both choices so the user can retry.
            if (!Session.ApiClient.RemoveUserFromCompany(user.Id, company.Id, request))
            {
                ShowError(Session.Translate.GetText("SOMETHING_WENT_WRONG"));
                return;
            }
            Detach();
            HandleChangedEvent?.Invoke(this, EventArgs.Empty);
        }
    }
}
