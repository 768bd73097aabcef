/*
 * Edits a manual approval flow: the user picks enabled users from a lookup, builds an ordered list
 * of approvers, sets the minimum number of approvals, and reads the result back as a FlowProfile.
 * The constructor fills the lookup's data source. Load then builds its columns and applies
 * translated captions, in that order. Enter in the lookup or the "+" button adds the selected
 * user. Ctrl+Up/Down moves a list entry with wrap-around, and Delete or double-click removes it.
 * The list count is the ceiling for the minimum-approvers spinner, and the list order becomes each
 * user's FlowIndex in GetFlowData.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using Syveza.BFOnline.Library.DTO;
using Syveza.Entities;
using static Syveza.SharedSession;
using Infragistics.Win.UltraWinListView;
using System.Linq;

namespace SyveZa.BatchFlow4.Controls.ManuelFlow.Controls
{
    public partial class ctrlManuelFlowEdit : UserControl
    {
        public ctrlManuelFlowEdit()
        {
            InitializeComponent();

            // Runs after InitializeComponent because it configures lueUsers, which that call
            // creates.
            SetupUserField();
            numMinApprovers.Minimum = 0;
        }

        private void loadTranslations()
        {
            // Captions are set by column index, so this must run after PopulateColumns in the Load
            // handler has created the lookup's columns.
            lblUser.Text = Session.Translate.GetText("MANFLOW_ADD_USER");
            lblMinApproveCount.Text = Session.Translate.GetText("FLOW_MIN_NUM_APPROVERS");
            lueUsers.Properties.Columns[0].Caption = Session.Translate.GetText("USERLOGIN");
            lueUsers.Properties.Columns[1].Caption = Session.Translate.GetText("Name");
        }

        public void SetupUserField()
        {
            // Only enabled users are offered, sorted by display name. ToList makes the data source
            // a fixed snapshot taken at setup time.
            var list = Session.Users.Items()
                .Where(k => k.Enabled)
                .OrderBy(k => k.DisplayName)
                .Select(k => new ManFlowUser {Login = k.login, DisplayName = k.DisplayName});

            lueUsers.Properties.NullText = "";
            lueUsers.Properties.DataSource = list.ToList();
            lueUsers.Properties.DisplayMember = "DisplayName";
            // With Login as ValueMember, EditValue holds the login while the box shows
            // DisplayName. Setting EditValue to null clears the box, and NullText "" shows it
            // blank.
            lueUsers.Properties.ValueMember = "Login";
            lueUsers.Properties.SearchMode = SearchMode.AutoSuggest;
            lueUsers.Properties.AutoSuggestComplete += Properties_AutoSuggestComplete;
            lueUsers.Properties.ValidateOnEnterKey = true;
        }

        void Properties_AutoSuggestComplete(object sender, LookUpEditAutoSuggestCompleteEventArgs e)
        {
            var editor = (LookUpEdit) sender;
            // When auto-suggest narrows to exactly one match, that row is preselected in the
            // popup, so Enter picks it without arrowing down.
            if (e.QuerySuggestions.Result.Count == 1)
            {
                var popupEditForm = editor.GetPopupEditForm();
                popupEditForm.SelectedIndex = 0;
            }
        }

        private void AddUserToList()
        {
            var row = (ManFlowUser) lueUsers.GetSelectedDataRow();
            if (row != null)
            {
                // Each list item is keyed by login, so adding a user already in the list only
                // clears the lookup. Duplicates never enter the approver list.
                if (!lvUsersAdded.Items.Exists(row.Login))
                {
                    int index = lvUsersAdded.Items.Add(new UltraListViewItem(row.Login));
                    lvUsersAdded.Items[index].Value = row.DisplayName;
                    lvUsersAdded.Items[index].SubItems[0].Value = row.Login;
                    lvUsersAdded.Items[index].Appearance.Image = 0;
                    lueUsers.EditValue = null;

                    // Maximum is raised to the new count before the value is incremented, so each
                    // added user also raises the minimum by one. For example, with 2 users and
                    // minimum 2, adding a third gives maximum 3 and minimum 3.
                    numMinApprovers.Maximum = lvUsersAdded.Items.Count;
                    numMinApprovers.Value++;
                }
                else
                {
                    lueUsers.EditValue = null;
                }
            }
        }

        private void button1_Click(object sender, EventArgs e)
        {
            AddUserToList();
        }

        public FlowProfile GetFlowData()
        {
            // Every call builds a fresh profile with a new Guid, so two calls never share an Id.
            // MinFlowCount is the spinner value as an int.
            return new FlowProfile
            {
                Id = Guid.NewGuid(),
                GroupName = "Manuel",
                MinFlowCount = (int)numMinApprovers.Value,
                FlowType = StepFlowProfileType.StepFlow,
                Name = "Manuel flow",
                Users = GetUsers()
            };
        }

        private List<FlowProfileUser> GetUsers()
        {
            var profileUsers = new List<FlowProfileUser>();
            var index = 0;

            // Each item key (a login) is resolved to a user id. FlowIndex counts from 0 in the
            // list's current order, so reordering with Ctrl+Up/Down changes the approval sequence.
            foreach (var item in lvUsersAdded.Items)
            {
                var user = Session.Users.GetByLoginOld(item.Key);
                var profileUser = new FlowProfileUser
                {
                    FlowIndex = index,
                    UserId = user.Id
                };
                profileUsers.Add(profileUser);
                index++;
            }

            return profileUsers;
        }

        private void ucboUsers_InitializeLayout(object sender, Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs e)
        {

        }

        private void ucboUsers_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                AddUserToList();
            }
        }

        private void lvUsersAdded_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Control && e.KeyCode == Keys.Up)
            {
                if (lvUsersAdded.SelectedItems.Count == 1)
                {
                    UltraListViewItem item = lvUsersAdded.SelectedItems[0];
                    int index = item.Index;
                    int count = lvUsersAdded.Items.Count;
                    // Moving up from the top wraps to the bottom. With 3 items, the item at index
                    // 0 is removed and reinserted at index 2 (count - 1). It is then reselected
                    // and made active so repeated Ctrl+Up keeps moving it.
                    if (index == 0)
                    {
                        lvUsersAdded.Items.Remove(item);
                        lvUsersAdded.Items.Insert(count - 1, item);
                        lvUsersAdded.SelectedItems.Clear();

                        item = lvUsersAdded.Items[count - 1];
                        lvUsersAdded.ActiveItem = item;
                        lvUsersAdded.SelectedItems.Add(item);
                    }
                    else
                    {
                        lvUsersAdded.Items.Remove(item);
                        lvUsersAdded.Items.Insert(index - 1, item);
                        lvUsersAdded.SelectedItems.Clear();

                        item = lvUsersAdded.Items[index - 1];
                        lvUsersAdded.ActiveItem = item;
                        lvUsersAdded.SelectedItems.Add(item);
                    }
                }
            }

            if (e.Control && e.KeyCode == Keys.Down)
            {
                if (lvUsersAdded.SelectedItems.Count == 1)
                {
                    UltraListViewItem item = lvUsersAdded.SelectedItems[0];
                    int index = item.Index;
                    int count = lvUsersAdded.Items.Count;
                    // Moving down from the last position wraps to the top: the item is reinserted
                    // at index 0 and reselected.
                    if (index == (count - 1))
                    {
                        lvUsersAdded.Items.Remove(item);
                        lvUsersAdded.Items.Insert(0, item);
                        lvUsersAdded.SelectedItems.Clear();

                        item = lvUsersAdded.Items[0];
                        lvUsersAdded.ActiveItem = item;
                        lvUsersAdded.SelectedItems.Add(item);
                    }
                    else
                    {
                        lvUsersAdded.Items.Remove(item);
                        lvUsersAdded.Items.Insert(index + 1, item);
                        lvUsersAdded.SelectedItems.Clear();

                        item = lvUsersAdded.Items[index + 1];
                        lvUsersAdded.ActiveItem = item;
                        lvUsersAdded.SelectedItems.Add(item);
                    }
                }
            }

            if (e.KeyCode == Keys.Delete)
            {
                if (lvUsersAdded.SelectedItems.Count == 1)
                {
                    UltraListViewItem item = lvUsersAdded.SelectedItems[0];
                    int index = item.Index;

                    lvUsersAdded.Items.Remove(item);
                    // Selection moves to the item that slid into the removed slot. If the last
                    // item was removed, it moves to the new last one instead: removing index 2 of
                    // 3 selects index 1. When the list becomes empty, index is -1 but nothing is
                    // selected.
                    if (index >= lvUsersAdded.Items.Count) index = lvUsersAdded.Items.Count - 1;

                    lvUsersAdded.SelectedItems.Clear();
                    if (lvUsersAdded.Items.Count > 0)
                    {
                        item = lvUsersAdded.Items[index];
                        lvUsersAdded.ActiveItem = item;
                        lvUsersAdded.SelectedItems.Add(item);
                    }

                    // The spinner value is brought down to the new count before Maximum is lowered
                    // to match, so the minimum never exceeds the number of listed approvers.
                    if (numMinApprovers.Value > lvUsersAdded.Items.Count) numMinApprovers.Value = lvUsersAdded.Items.Count;
                    numMinApprovers.Maximum = lvUsersAdded.Items.Count;
                }
            }
        }

        private void lvUsersAdded_DoubleClick(object sender, EventArgs e)
        {
            if (lvUsersAdded.SelectedItems.Count == 1)
            {
                UltraListViewItem item = lvUsersAdded.SelectedItems[0];
                int index = item.Index;

                lvUsersAdded.Items.Remove(item);
                // Double-click removes the selected user exactly as the Delete key does, including
                // the selection shift and the spinner clamp.
                if (index >= lvUsersAdded.Items.Count) index = lvUsersAdded.Items.Count - 1;

                lvUsersAdded.SelectedItems.Clear();
                if (lvUsersAdded.Items.Count > 0)
                {
                    item = lvUsersAdded.Items[index];
                    lvUsersAdded.ActiveItem = item;
                    lvUsersAdded.SelectedItems.Add(item);
                }

                if (numMinApprovers.Value > lvUsersAdded.Items.Count) numMinApprovers.Value = lvUsersAdded.Items.Count;
                numMinApprovers.Maximum = lvUsersAdded.Items.Count;
            }
        }

        private void numMinApprovers_ValueChanged(object sender, EventArgs e)
        {
            // Keeps a typed or spun value within the list size. With 2 users listed, entering 5
            // snaps back to 2, and with an empty list it snaps to 0.
            if (numMinApprovers.Value > lvUsersAdded.Items.Count) numMinApprovers.Value = lvUsersAdded.Items.Count;
        }

        private void ctrlManuelFlowEdit_Load(object sender, EventArgs e)
        {
            // PopulateColumns builds the lookup's columns from the bound ManFlowUser rows, so the
            // data source set in the constructor must already be in place.
            lueUsers.Properties.PopulateColumns();
            loadTranslations();
        }

        private void lueUsers_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                AddUserToList();
            }
        }

        private void lueUsers_Popup(object sender, EventArgs e)
        {
            
        }

        private void lueUsers_CloseUp(object sender, CloseUpEventArgs e)
        {

        }
    }
}
