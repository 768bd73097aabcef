/*
 * Bar of three inputs that only raise events. Each search keystroke sends the current text, each
 * out-of-office toggle sends the new check state, and the add button passes its click on. The
 * listening list does all the filtering.
 */
using DevExpress.XtraEditors;
using System;
using System.Drawing;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// The bar above the user list: a search box, an out-of-office filter and the button that
    /// opens the new-user dialog. It only reports; the list does the filtering.
    /// </summary>
    public class UsersFilter : XtraUserControl
    {
        public class SearchEventArgs : EventArgs
        {
            /// <summary>
            /// Never null when raised, since a null text is sent as "".
            /// </summary>
            public string searchValue { get; set; }
        }

        public class FilterIsActiveArgs : EventArgs
        {
            public bool active { get; set; }
        }

        public event EventHandler AddUserButtonClicked;
        public event EventHandler<SearchEventArgs> SearchFilterChanged;
        public event EventHandler<FilterIsActiveArgs> HandleOutOfOfficeFilter;

        private readonly TextEdit txtSearch = new TextEdit() { Location = new Point(10, 14), Width = 300 };
        private readonly CheckEdit chkOutOfOffice = new CheckEdit() { Location = new Point(330, 16), Width = 200 };
        /// <summary>
        /// Anchored top-right so the button keeps its distance from the right edge when the bar is
        /// resized.
        /// </summary>
        private readonly SimpleButton btnAddUser = new SimpleButton() { Anchor = AnchorStyles.Top | AnchorStyles.Right, Size = new Size(150, 30) };

        public UsersFilter()
        {
            Size = new Size(829, 55);
            // 829 - 150 - 10 = 669, leaving a 10-pixel margin at the right.
            btnAddUser.Location = new Point(Width - btnAddUser.Width - 10, 12);
            txtSearch.Properties.NullValuePrompt = Session.Translate.GetText("SEARCH_USER_PLACEHOLDER");
            chkOutOfOffice.Text = Session.Translate.GetText("BATCHWEB_LBL_OUTOFOFFICE");
            btnAddUser.Text = Session.Translate.GetText("CREATE_USER");
            Controls.AddRange(new Control[] { txtSearch, chkOutOfOffice, btnAddUser });

            // Fires on every change, including clearing the box, which sends "".
            txtSearch.TextChanged += (s, e) => SearchFilterChanged?.Invoke(this, new SearchEventArgs() { searchValue = txtSearch.Text ?? "" });
            // Sends the state after the toggle, so listeners need not track earlier values.
            chkOutOfOffice.CheckedChanged += (s, e) => HandleOutOfOfficeFilter?.Invoke(this, new FilterIsActiveArgs() { active = chkOutOfOffice.Checked });
            btnAddUser.Click += (s, e) => AddUserButtonClicked?.Invoke(this, e);
        }
    }
}
