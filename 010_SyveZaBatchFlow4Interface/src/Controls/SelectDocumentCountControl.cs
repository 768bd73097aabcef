using Syveza.BFOnline.Library.DTO;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// Chooses the folders whose document counts are shown on a company, at most five (the
    /// company list has five count buttons). The folders keep the order of the list; the first
    /// gets the highest SortOrder, because the company list shows the highest first.
    /// </summary>
    public class SelectDocumentCountControl : PopupControl
    {
        public const int MaxFolders = 5;

        public event EventHandler AgreeDialog;
        public event EventHandler CancelDialog;

        public List<TreeMenuItem> AvailableFolders { get; set; }
        public CustomerInfo Customer { get; set; }

        private readonly CheckedListBox lstFolders = new CheckedListBox() { CheckOnClick = true, DisplayMember = "Label" };

        public SelectDocumentCountControl()
        {
            AddRow(lstFolders, 180);
            AddErrorLine();
            AddOkButton(Session.Translate.GetText("SAVE"), (s, e) => save());
            AddCancelButton(Session.Translate.GetText("CANCEL"), (s, e) =>
            {
                Detach();
                CancelDialog?.Invoke(this, e);
            });
            lstFolders.ItemCheck += (s, e) =>
            {
                if (e.NewValue == CheckState.Checked && lstFolders.CheckedItems.Count >= MaxFolders)
                    e.NewValue = CheckState.Unchecked;
            };
        }

        public void Initialize()
        {
            lblHeader.Text = Session.Translate.GetText("EDIT_VISIBLE_FOLDERS") + " - " + Customer.DisplayName;
            List<UserFolderCountAction> current = Customer.countActions ?? new List<UserFolderCountAction>();
            foreach (TreeMenuItem folder in AvailableFolders)
                lstFolders.Items.Add(folder, current.Any(x => x.Action == folder.ViewName));
        }

        /// <summary>
        /// The chosen folders as count actions; a folder already counted keeps its colour.
        /// </summary>
        private List<UserFolderCountAction> getCountActions()
        {
            List<TreeMenuItem> chosen = lstFolders.CheckedItems.Cast<TreeMenuItem>().ToList();
            return chosen.Select((folder, i) => new UserFolderCountAction()
            {
                CompanyId = Customer.Id,
                SortOrder = chosen.Count - i,
                Color = Customer.countActions?.FirstOrDefault(x => x.Action == folder.ViewName)?.Color ?? "#00617C",
                Action = folder.ViewName
            }).ToList();
        }

        private void save()
        {
            if (!Session.ApiClient.CreateFolderCountAction(Customer.Serial, getCountActions()))
            {
                ShowError(Session.Translate.GetText("SOMETHING_WENT_WRONG"));
                return;
            }
            Detach();
            AgreeDialog?.Invoke(this, EventArgs.Empty);
        }
    }
}
