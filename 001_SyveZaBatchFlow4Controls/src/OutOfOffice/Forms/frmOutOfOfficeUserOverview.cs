/*
 * Fills a read-only grid once, at construction, from the out-of-office user list; each entry gives
 * a row with the user's display name, the deputy's name looked up by id, and the document count.
 */
using System.Linq;
using System.Windows.Forms;
using Syveza;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.OutOfOffice.Forms
{
    /// <summary>
    /// Lists the users who are out of office, with their deputy and the number of documents
    /// waiting for them.
    /// </summary>
    public class frmOutOfOfficeUserOverview : HostForm
    {
        private readonly DataGridView _users = new DataGridView
        {
            Width = 600,
            Height = 300,
            ReadOnly = true,
            AllowUserToAddRows = false,
            RowHeadersVisible = false,
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        };

        public frmOutOfOfficeUserOverview()
        {
            Session session = SharedSession.Session;
            Host(_users, "OUTOFOFFICE");
            AddButton("CLOSE", DialogResult.Cancel);
            // Rows are added as plain values, so each row's value order must match these three
            // columns.
            _users.Columns.Add("User", session.Translate.GetText("USERLOGIN"));
            _users.Columns.Add("Deputy", session.Translate.GetText("DEPUTY"));
            _users.Columns.Add("Documents", session.Translate.GetText("DOCUMENTS"));
            // A null list gives an empty grid.
            foreach (var info in session.ApiClient.GetOutOfOfficeUsersInfo() ?? Enumerable.Empty<Syveza.BFOnline.Library.DTO.OoOUserListInfo>())
            {
                // The null-conditional operators leave the deputy cell empty when there is no
                // deputy info or the lookup returns null.
                var deputy = info.DeputyInfo == null ? null : session.Users.GetById(info.DeputyInfo.DeputyUser);
                _users.Rows.Add(info.CompanyUser?.DisplayName, deputy?.DisplayName, info.DocCount);
            }
        }
    }
}
