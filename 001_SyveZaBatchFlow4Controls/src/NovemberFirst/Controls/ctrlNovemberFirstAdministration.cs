/*
 * Loads and edits the settings of a payment integration: three ledger accounts, a sender bank
 * account, and the approvers of a payment flow profile. The constructor reads admin membership,
 * the account table and the payment flow profile into fields, builds the controls, then fills them
 * from configuration keys and from the members of a user group. Users move between the approver
 * list and the flow list, and _paymentFlowUsers tracks which users are in the flow list. Save
 * writes the account settings for any user. For admins only, it then compares the flow list with
 * the loaded profile, adds and deletes profile users, stores the approval count and logs each
 * change.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;
using Syveza;
using Syveza.Entities;
using Syveza.BFOnline.Library;

namespace SyveZa.BatchFlow4.Controls.NovemberFirst.Controls
{
    using static Syveza.SharedSession;
    public partial class ctrlNovemberFirstAdministration : UserControl
    {
        /// <summary>
        /// Shared data source for the three account combos. It stays an empty table when the
        /// procedure returns nothing usable.
        /// </summary>
        private DataTable _accounts = new DataTable();
        /// <summary>
        /// Payment flow profile as loaded in LoadData, or null when none exists. Save either
        /// updates this profile or creates a new one in its place.
        /// </summary>
        private StepflowProfile _paymentFlow = null;
        /// <summary>
        /// Users currently in the flow list, kept alongside lwPaymentFlowUsers so Save can compare
        /// them by Id against _paymentFlow.Users.
        /// </summary>
        private List<User> _paymentFlowUsers = new List<User>();

        /// <summary>
        /// Set once in LoadData from group membership. It gates the flow controls and the flow part
        /// of Save.
        /// </summary>
        private bool IsAdmin = false;

        public ctrlNovemberFirstAdministration()
        {
            // LoadData can run before InitializeComponent because it only fills fields.
            // SetCaptions replaces the designer's placeholder texts, and SetupFields needs both
            // the controls and those fields, so it comes last.
            LoadData();
            InitializeComponent();
            AddEvents();
            SetCaptions();
            SetupFields();
        }

        private void SetCaptions() {
            tabPaymentFlow.Text = Session.Translate.GetText("PAYMENT_FLOW");
            tabNovemberFirstAccounts.Text = Session.Translate.GetText("BANK_ACCOUNTS");
            tabAdminLog.Text = Session.Translate.GetText("ADMIN_LOG");
            lblAccount.Text = Session.Translate.GetText("NOVEMBERFIRST_ACCOUNT");
            lblFeeAccount.Text = Session.Translate.GetText("NOVEMBERFIRST_FEE_ACCOUNT");
            lblExchangeDifferenceAccount.Text = Session.Translate.GetText("NOVEMBERFIRST_EXCHANGE_DIFFERENCE_ACCOUNT");
            lblPaymentApprovers.Text = Session.Translate.GetText("PAYMENT_APPROVERS");
            lblPaymentFlow.Text = Session.Translate.GetText("PAYMENT_FLOW");
            lblPayAfter.Text = Session.Translate.GetText("PAY_AFTER");
            lblApprovements.Text = Session.Translate.GetText("MULTIFLOW_APPROVELS");
            grpBankAccounts.Text = Session.Translate.GetText("NOVEMBERFIRST_BANK_ACCOUNT");
            grpFinanceAccounts.Text = Session.Translate.GetText("NOVEMBERFIRST_FINANCEACCOUNTS");
            lblSenderBankAccount.Text = Session.Translate.GetText ("NOVEMBERFIRST_ACCOUNT_NUMBER");
        }

        private void AddEvents() {
            lwPaymentApprovers.DoubleClick += new EventHandler(LwPaymentApprovers_DoubleClick);
            lwPaymentFlowUsers.DoubleClick += new EventHandler(LwPaymentFlowUsers_DoubleClick);
            lwPaymentFlowUsers.KeyDown += new KeyEventHandler(LwPaymentFlowUsers_ButtonDown);
        }

        private void SetupFields() {
            // Non-admins can see the flow but cannot add, remove or change the approval count.
            btnAdd.Enabled = IsAdmin;
            btnRemove.Enabled = IsAdmin;
            nudNumberOfApprovers.Enabled = IsAdmin;

            SetupPaymentApprovers();
            SetupUsersInPaymentFlow();

            SetupAccount();
            SetupFeeAccount();
            SetupExchangeDifferenceAccount();
            SetupSenderBankAccount();

            ctrlAdminLog.InitializeData(AdminLogActionType.Edit, true);
        }

        private void LoadData() {
            // Guid.Parse throws FormatException if the configured value is not a GUID, which
            // aborts construction of the control.
            Guid adminGroup = Guid.Parse (Session.Configuration.GetKeyValue ("NovemberFirst_AdminGroup"));

            if (Session.ApiClient.UserIsMemberOfGroup (adminGroup))
            {
                IsAdmin = true;
            }

            // The null parameter array calls the procedure without arguments.
            DataSet ds = Session.Invoices.ExecuteSp ("p_InterCompanyAccounts_Get", (SqlParameter[])null);

            if (ds != null && ds.Tables.Count > 0)
            {
                DataTable t = ds.Tables[0];

                // _accounts keeps its empty table unless the procedure returns at least one column,
                // so the combos always get a non-null source.
                if (t != null && t.Columns.Count > 0)
                {
                    _accounts = t;
                }
            }

            _paymentFlow = Session.Flow.GetPaymentFlowProfile();
        }

        private void SetupAccount() {
            // All three combos bind to the same _accounts table. Rows show DisplayName and select
            // by Id, and Value is then set from configuration so the stored Id becomes the current
            // selection.
            cboAccount.DataSource = _accounts;
            cboAccount.DisplayMember = "DisplayName";
            cboAccount.ValueMember = "Id";
            cboAccount.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
            // Captions are set by column position, so the bound table must have at least two
            // columns: the first is labelled as the account number and the second as the account
            // name.
            cboAccount.DisplayLayout.Bands[0].Columns[0].Header.Caption = Session.Translate.GetText("ACCOUNTNUMBER");
            cboAccount.DisplayLayout.Bands[0].Columns[1].Header.Caption = Session.Translate.GetText("ACCOUNTNAME");
            cboAccount.DisplayLayout.PerformAutoResizeColumns(false, Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows);
            cboAccount.Value = Session.Configuration.GetKeyValue("NovemberFirst_Account");
        }

        private void SetupFeeAccount() {
            cboFeeAccount.DataSource = _accounts;
            cboFeeAccount.DisplayMember = "DisplayName";
            cboFeeAccount.ValueMember = "Id";
            cboFeeAccount.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
            cboFeeAccount.DisplayLayout.Bands[0].Columns[0].Header.Caption = Session.Translate.GetText("ACCOUNTNUMBER");
            cboFeeAccount.DisplayLayout.Bands[0].Columns[1].Header.Caption = Session.Translate.GetText("ACCOUNTNAME");
            cboFeeAccount.DisplayLayout.PerformAutoResizeColumns(false, Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows);
            cboFeeAccount.Value = Session.Configuration.GetKeyValue("NovemberFirst_FeeAccount");
        }

        private void SetupExchangeDifferenceAccount()
        {
            cboExchangeDifferenceAccount.DataSource = _accounts;
            cboExchangeDifferenceAccount.DisplayMember = "DisplayName";
            cboExchangeDifferenceAccount.ValueMember = "Id";
            cboExchangeDifferenceAccount.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
            cboExchangeDifferenceAccount.DisplayLayout.Bands[0].Columns[0].Header.Caption = Session.Translate.GetText("ACCOUNTNUMBER");
            cboExchangeDifferenceAccount.DisplayLayout.Bands[0].Columns[1].Header.Caption = Session.Translate.GetText("ACCOUNTNAME");
            cboExchangeDifferenceAccount.DisplayLayout.PerformAutoResizeColumns(false, Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows);
            cboExchangeDifferenceAccount.Value = Session.Configuration.GetKeyValue("NovemberFirst_ExchangeDifferenceAccount");
        }

        private void SetupSenderBankAccount()
        {
            txtSenderBankAccount.Value = Session.Configuration.GetKeyValue("NovemberFirst_SenderBankAccount");
        }
        
        private void SetupPaymentApprovers() {
            lwPaymentApprovers.Enabled = IsAdmin;
            // The approver list holds every member of the group whose Id is stored under
            // NovemberFirst_PaymentGroup. Each item's Tag carries the User, which the add, remove
            // and save steps cast back.
            Guid payers = Guid.Parse (Session.Configuration.GetKeyValue ("NovemberFirst_PaymentGroup"));
            Usergroup group = Session.AccessControl.Usergroups.GetGroup (payers);

            foreach (User user in group.Members())
            {
                ListViewItem lvi = new ListViewItem(user.DisplayName);
                lvi.ToolTipText = user.login;
                // Image index 0 is the only icon in imageList1. The tooltip shows the login while
                // the text shows the display name.
                lvi.ImageIndex = 0;
                lvi.Tag = user;
                lwPaymentApprovers.Items.Add(lvi);
            }
        }

        private void SetupUsersInPaymentFlow()
        {
            lwPaymentFlowUsers.Enabled = IsAdmin;

            // With no profile, the flow list stays empty and the approvals counter keeps its
            // designer value of 1.
            if (_paymentFlow != null)
            {
                foreach (StepFlowProfileUser sfpu in _paymentFlow.Users)
                {
                    User user = sfpu.User;
                    // Same item layout as the approver list. Each profile user is also recorded in
                    // _paymentFlowUsers, so an unchanged Save finds no differences.
                    ListViewItem lvi = new ListViewItem(user.DisplayName);
                    lvi.ToolTipText = user.login;
                    lvi.ImageIndex = 0;
                    lvi.Tag = user;
                    lwPaymentFlowUsers.Items.Add(lvi);
                    _paymentFlowUsers.Add(user);
                }

                // Maximum is set before Value because NumericUpDown rejects a Value above Maximum.
                // For a profile with 3 users and FinalApproveCount 2, the counter allows up to 3
                // and shows 2.
                nudNumberOfApprovers.Maximum = _paymentFlow == null ? 0 : _paymentFlow.Users.Count;
                nudNumberOfApprovers.Value = (_paymentFlow != null && _paymentFlow.Users.Count != 0) ? _paymentFlow.FinalApproveCount : 0;
            }
        }

        /// <summary>
        /// Linear search by Id over the flow list's item tags, so duplicate detection does not
        /// depend on the User instances being the same objects.
        /// </summary>
        private bool IsUserInPaymentFlow(Guid id) {
            foreach (ListViewItem lvi in lwPaymentFlowUsers.Items) {
                User u = (User)lvi.Tag;
                if (u.Id == id) return true;
            }
            return false;
        }

        private void AddUserToPaymentFlow() {
            // Selected approvers already in the flow list are skipped, so adding the same user
            // twice leaves one entry.
            foreach (ListViewItem lvi in lwPaymentApprovers.SelectedItems) {
                User u = (User)lvi.Tag;
                if (!IsUserInPaymentFlow(u.Id)) {
                    ListViewItem _lvi = new ListViewItem (u.DisplayName);
                    _lvi.ToolTipText = u.login;
                    _lvi.ImageIndex = 0;
                    _lvi.Tag = u;
                    lwPaymentFlowUsers.Items.Add (_lvi);
                    _paymentFlowUsers.Add (u);
                }
            }

            // Maximum follows the list size. When the counter sits at 0, as after loading a
            // profile with no users, adding the first user raises it to 1.
            nudNumberOfApprovers.Maximum = lwPaymentFlowUsers.Items.Count;
            if (nudNumberOfApprovers.Value == 0) nudNumberOfApprovers.Value = 1;
        }

        private void RemoveUserFromPaymentFlow() {
            foreach (ListViewItem lvi in lwPaymentFlowUsers.SelectedItems)
            {
                User u = (User)lvi.Tag;
                if (IsUserInPaymentFlow(u.Id)) {
                    lwPaymentFlowUsers.Items.Remove(lvi);
                    _paymentFlowUsers.Remove(u);
                }
            }
            // Lowering Maximum below the current Value makes NumericUpDown clamp Value down. For
            // example, with 3 users and 3 approvals, removing one user makes both 2.
            nudNumberOfApprovers.Maximum = lwPaymentFlowUsers.Items.Count;
        }

        public void Save()
        {
            try
            {
                // Each account is logged with its old value, read from configuration, before the
                // new value is written. Swapping the two calls would log the new value as the old
                // one.
                Session.Flow.AddAdminLogItem(AdminLogEventType.AccountChange, AdminLogActionType.Edit, Session.Configuration.GetKeyValue("NovemberFirst_Account"), cboAccount.Value.ToString(), "NovemberFirstAccount", AdminLogActionType.Edit.ToString(), null);
                Session.Configuration.SetKeyValue("NovemberFirst_Account", cboAccount.Value.ToString());

                Session.Flow.AddAdminLogItem(AdminLogEventType.AccountChange, AdminLogActionType.Edit, Session.Configuration.GetKeyValue("NovemberFirst_FeeAccount"), cboFeeAccount.Value.ToString(), "NovemberFirstFeeAccount", AdminLogActionType.Edit.ToString(), null);
                Session.Configuration.SetKeyValue("NovemberFirst_FeeAccount", cboFeeAccount.Value.ToString());

                Session.Flow.AddAdminLogItem(AdminLogEventType.AccountChange, AdminLogActionType.Edit, Session.Configuration.GetKeyValue("NovemberFirst_ExchangeDifferenceAccount"), cboExchangeDifferenceAccount.Value.ToString(), "NovemberFirstExchangeDifferenceAccount", AdminLogActionType.Edit.ToString(), null);
                Session.Configuration.SetKeyValue("NovemberFirst_ExchangeDifferenceAccount", cboExchangeDifferenceAccount.Value.ToString());

                // The masked text is trimmed before it is stored.
                Session.Configuration.SetKeyValue("NovemberFirst_SenderBankAccount", txtSenderBankAccount.Value.ToString().Trim());

                // The account settings above are saved for every user; only admins change the
                // flow.
                if (IsAdmin)
                {
                    if (_paymentFlow != null)
                    {
                        // Проверяем кто из текущих пользователей уже не в flow
                        foreach (StepFlowProfileUser sfpu in _paymentFlow.Users)
                        {
                            // Users match by Id, not by object. A profile user whose Id is absent
                            // from _paymentFlowUsers is deleted from the profile by login.
                            if (!_paymentFlowUsers.Exists (
                                                delegate (User user)
                            {
                                return user.Id.Equals (sfpu.User.Id);
                            }))
                            {
                                Session.Flow.DeleteStepFlowProfileUser (_paymentFlow.Id, sfpu.User.login);
                                Session.Flow.AddAdminLogItem (AdminLogEventType.FlowChange, AdminLogActionType.Delete, sfpu.User.Id, null, "UserId", AdminLogActionType.Edit.ToString(), null);
                            }
                        }

                        foreach (User user in _paymentFlowUsers)
                        {
                            // The reverse check: list users not yet in the loaded profile are
                            // added with position 0.
                            if (!_paymentFlow.Users.Exists (
                                                delegate (StepFlowProfileUser sfpu)
                            {
                                return sfpu.User.Id.Equals (user.Id);
                            }))
                            {
                                Session.Flow.AddStepFlowProfileUser (_paymentFlow.Id, user.login, 0);
                                Session.Flow.AddAdminLogItem (AdminLogEventType.FlowChange, AdminLogActionType.Delete, null, user.Id, "UserId", AdminLogActionType.Edit.ToString(), null);
                            }
                        }

                        // The approval count is logged with its old and new values before the
                        // profile value is overwritten.
                        Session.Flow.AddAdminLogItem (AdminLogEventType.AccountChange, AdminLogActionType.Edit, _paymentFlow.FinalApproveCount, nudNumberOfApprovers.Value, "FinalApproveCount", AdminLogActionType.Edit.ToString (), null);
                        _paymentFlow.FinalApproveCount = Convert.ToInt32 (nudNumberOfApprovers.Value);
                        // A profile with no users is stored as inactive.
                        _paymentFlow.Active = lwPaymentFlowUsers.Items.Count == 0 ? false : true;

                        Session.Flow.SaveStepFlowProfile (ref _paymentFlow);
                    }
                    else
                    {
                        // A new profile is created when none was loaded. It is hidden, has a
                        // reject count of 1, and takes both its final and minimum approval counts
                        // from the counter.
                        _paymentFlow = new StepflowProfile (ref Session)
                        {
                            Name = "Payment Flow - November First",
                            Description = "",
                            StepFlowProfileType = StepFlowProfileType.PaymentFlow,
                            Active = lwPaymentFlowUsers.Items.Count == 0 ? false : true,
                            GroupName = "",
                            Visible = false,
                            RejectCount = 1,
                            FinalApproveCount = Convert.ToInt32 (nudNumberOfApprovers.Value),
                            MinFlowCount = Convert.ToInt32 (nudNumberOfApprovers.Value)
                        };

                        // The profile is saved before its users are added, because each user is
                        // linked through _paymentFlow.Id. That Id is read after this save, which
                        // takes the profile by reference.
                        Session.Flow.SaveStepFlowProfile (ref _paymentFlow);
                        Session.Flow.AddAdminLogItem (AdminLogEventType.AccountChange, AdminLogActionType.Edit, _paymentFlow.FinalApproveCount, nudNumberOfApprovers.Value, "FinalApproveCount", AdminLogActionType.Edit.ToString (), null);

                        // Users are added in list order with increasing positions 0, 1, 2 and so
                        // on.
                        int i = 0;
                        foreach (ListViewItem lvi in lwPaymentFlowUsers.Items)
                        {
                            User user = (User)lvi.Tag;
                            Session.Flow.AddStepFlowProfileUser (_paymentFlow.Id, user.login, i);
                            Session.Flow.AddAdminLogItem (AdminLogEventType.FlowChange, AdminLogActionType.Edit, null, user.Id, "UserID", AdminLogActionType.Edit.ToString (), null);
                            i++;
                        }
                    }
                }
            }
            catch
            {
                // The bare throw passes any failure to the caller unchanged. Writes done before
                // the failure stay in place, as nothing here undoes them.
                throw;
            }
        }

        private void LwPaymentApprovers_DoubleClick(object sender, EventArgs e)
        {
            // Double-click and the arrow buttons route to the same add and remove methods, each
            // guarded on a non-empty selection.
            if (lwPaymentApprovers.SelectedItems.Count > 0) AddUserToPaymentFlow();
        }

        private void LwPaymentFlowUsers_DoubleClick(object sender, EventArgs e)
        {
            if (lwPaymentFlowUsers.SelectedItems.Count > 0) RemoveUserFromPaymentFlow();
        }

        private void BtnAdd_Click(object sender, EventArgs e)
        {
            if (lwPaymentApprovers.SelectedItems.Count > 0) AddUserToPaymentFlow();
        }

        private void BtnRemove_Click(object sender, EventArgs e)
        {
            if (lwPaymentFlowUsers.SelectedItems.Count > 0) RemoveUserFromPaymentFlow();
        }

        private void LwPaymentFlowUsers_ButtonDown(object sender, KeyEventArgs e)
        {
            // The Delete key removes the selected flow users; with none selected, only the
            // counter's Maximum is reset.
            if (e.KeyCode == Keys.Delete) RemoveUserFromPaymentFlow();
        }
    }
}
