/*
 * Lets the user pick an enabled user plus one of two flow options and returns both as a
 * FlowToUserResult. Initialize binds the users, builds and hides columns, preselects the second
 * option and applies translations; it must run before ValidateResult or GetResult. The lookup
 * border turns red when focus leaves without a matched user or validation fails, and returns to
 * the color captured in the constructor once a user is chosen. GetResult relies on ValidateResult
 * having passed.
 */
using DevExpress.Data.Filtering;
using DevExpress.XtraEditors.Popup;
using Syveza.Entities;
using static Syveza.SharedSession;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Controls.Flow
{
    public partial class ctrlFlowToUser : UserControl
    {
        /// <summary>
        /// Captured right after InitializeComponent, so lueUsers_Leave can undo the red error
        /// border.
        /// </summary>
        private Color _defaultBorderColor;

        public ctrlFlowToUser()
        {
            InitializeComponent();
            _defaultBorderColor = lueUsers.Properties.Appearance.BorderColor;

            lueUsers.Properties.Appearance.Options.UseBorderColor = true;
        }

        /// <summary>
        /// Initializes control
        /// </summary>
        public void Initialize()
        {
            SetupUserField();
            // Columns come from FlowUser's properties; hiding index 0 and captioning 1 and 2 in
            // loadTranslations rely on that column order.
            lueUsers.Properties.PopulateColumns();
            lueUsers.Properties.Columns[0].Visible = false;
            rgFlowType.SelectedIndex = 1;
            loadTranslations();
        }

        /// <summary>
        /// Loads translations
        /// </summary>
        private void loadTranslations()
        {
            lblUserSelect.Text = Session.Translate.GetText("BATCHWEB_LBL_SELECT_USER");
            rgFlowType.Properties.Items[0].Description = Session.Translate.GetText("BATCHWEB_LBL_APPROVES_FOR_ME");
            rgFlowType.Properties.Items[1].Description = Session.Translate.GetText("BATCHWEB_LBL_APPROVES_BEFORE_ME");
            // These columns exist only after PopulateColumns in Initialize, so this must run after
            // it.
            lueUsers.Properties.Columns[1].Caption = Session.Translate.GetText("USERLOGIN");
            lueUsers.Properties.Columns[2].Caption = Session.Translate.GetText("Name");
        }

        /// <summary>
        /// Sets up the user selection field
        /// </summary>
        public void SetupUserField()
        {
            // Only enabled users, sorted by display name, projected into FlowUser so GetResult can
            // cast the selected row.
            var q = from k in Session.Users.Items()
                    where k.Enabled
                    orderby k.DisplayName
                    select new FlowUser() { Login = k.login, DisplayName = k.DisplayName, Id = k.Id };
            lueUsers.Properties.NullText = "";
            lueUsers.Properties.DataSource = q.ToList();
            lueUsers.Properties.DisplayMember = "DisplayName";
            lueUsers.Properties.ValueMember = "Login";
            lueUsers.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoSuggest;
            // Added on every call, so calling SetupUserField twice attaches the handler twice.
            lueUsers.Properties.AutoSuggestComplete += Properties_AutoSuggestComplete;
            lueUsers.Properties.ValidateOnEnterKey = true;
        }

        /// <summary>
        /// Mimic popup list key down to select matching user
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Properties_AutoSuggestComplete(object sender, DevExpress.XtraEditors.Controls.LookUpEditAutoSuggestCompleteEventArgs e)
        {
            var s = (DevExpress.XtraEditors.LookUpEdit)sender;
            // With exactly one suggestion left, selecting index 0 in the popup highlights that
            // user so Enter accepts it.
            if (e.QuerySuggestions.Result.Count == 1)
            {
                PopupLookUpEditForm f = s.GetPopupEditForm();
                f.SelectedIndex = 0;
            }
        }

        private void ctrlFlowToUser_Load(object sender, EventArgs e)
        {
            
        }

        private void radioGroup1_SelectedIndexChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Validates control data
        /// </summary>
        /// <returns></returns>
        public bool ValidateResult()
        {
            if (lueUsers.GetSelectedDataRow() == null)
            {
                lueUsers.Properties.Appearance.BorderColor = Color.Red;
                lueUsers.Focus();
                return false;
            }
            else if (rgFlowType.SelectedIndex < 0)
            {
                rgFlowType.Focus();
                return false;
            }

            return true;
        }

        /// <summary>
        /// Returns results
        /// </summary>
        /// <returns></returns>
        public FlowToUserResult GetResult()
        {
            FlowToUserResult r = new FlowToUserResult();
            // A missing selection would throw on the next line, hence ValidateResult first.
            FlowUser user = (FlowUser)lueUsers.GetSelectedDataRow();
            r.Id = user.Id;
            r.Login = user.Login;
            if (rgFlowType.SelectedIndex >= 0)
                r.FlowType = Convert.ToInt16(rgFlowType.Properties.Items[rgFlowType.SelectedIndex].Value);
            else r.FlowType = 0;
            return r;
        }

        private void lueUsers_Leave(object sender, EventArgs e)
        {
            if (lueUsers.GetSelectedDataRow() == null)
            {
                lueUsers.Properties.Appearance.BorderColor = Color.Red;
            }
            else
                lueUsers.Properties.Appearance.BorderColor = _defaultBorderColor;
        }

    }

    /// <summary>
    /// Result class
    /// </summary>
    public class FlowToUserResult
    {
        public Guid Id { get; set; }
        public string Login { get; set; }
        public int FlowType { get; set; }
    }

    /// <summary>
    /// User class
    /// </summary>
    public class FlowUser
    {
        public Guid Id { get; set; }
        public string Login { get; set; }
        public string DisplayName { get; set; }
    }

}
