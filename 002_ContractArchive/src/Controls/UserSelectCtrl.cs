/*
 * Lets the user build a list of chosen users: the AllUsers picker on the left supplies users, and
 * the list view lwSel on the right shows the chosen ones. Picking a user, by double-click or by
 * the picker's selection event, adds it once; double-clicking an entry in lwSel removes it.
 * _userList and the lwSel items are kept in step, and each item's Tag holds its User.
 * Initialize(users) and the Users setter replace the list and rebuild the view.
 */
using Syveza.Entities;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Syveza.BFOnline.Library;

namespace ContractArchive.Controls
{
    public partial class UserSelectCtrl : UserControl
    {
        private List<User> _userList = new List<User>();

        public UserSelectCtrl()
        {
            InitializeComponent();
        }

        public void Initialize(List<User> users)
        {
            // The caller's list is kept by reference, so later adds and removes change that same
            // list.
            _userList = users;
            AllUsers.ShowUsers();
            LoadUsers();
        }

        public void Initialize()
        {
            AllUsers.ShowUsers();
        }


        public List<User> Users
        {
            get { return _userList; }
            set
            {
                _userList = value;
                LoadUsers();
            }
        }

        private void LoadUsers()
        {
            lwSel.Items.Clear();
            // Null entries get no row but stay in _userList.
            foreach (User u in _userList)
                if (u != null)
                {
                    ListViewItem l = lwSel.Items.Add(u.DisplayName);
                    l.ImageIndex = 0;
                    l.StateImageIndex = 0;
                    l.Tag = u;
                }
        }

        private void RemoveUser()
        {
            if (lwSel.SelectedItems.Count == 0)
                return;

            // Only the first selected item is removed.
            ListViewItem l = lwSel.SelectedItems[0];
            User u = (User)l.Tag;
            _userList.Remove(u);
            lwSel.Items.Remove(l);
        }

        private void AddUser()
        {
            if (AllUsers.SelectedUser == null)
                return;

            // Duplicates are found by Equals against each row's Tag, so a user already shown is
            // not added twice.
            foreach (ListViewItem l in lwSel.Items)
                if (l.Tag.Equals(AllUsers.SelectedUser))
                    return;

            ListViewItem li = lwSel.Items.Add(AllUsers.SelectedUser.DisplayName);
            li.ImageIndex = 0;
            li.StateImageIndex = 0;
            li.Tag = AllUsers.SelectedUser;
            _userList.Add(AllUsers.SelectedUser);
        }

        private void lwSel_Resize(object sender, EventArgs e)
        {
            // Keeps the single column just narrower than the view; for example, a width of 283
            // gives a column width of 263.
            lwSel.Columns[0].Width = lwSel.Width - 20;
        }

        private void lwSel_DoubleClick(object sender, EventArgs e)
        {
            RemoveUser();
        }

        private void AllUsers_DoubleClick(object sender, EventArgs e)
        {
            AddUser();
        }

        private void AllUsers_onUserSeleted()
        {
            AddUser();
        }
    }
}
