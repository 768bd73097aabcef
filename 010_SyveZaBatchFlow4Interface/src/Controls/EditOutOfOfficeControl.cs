/*
 * Lets an administrator edit another user's out-of-office setting: whether it is on, whether it is
 * unlimited or limited to a start and end date, and a deputy for each company. Set user before
 * calling initialize, which loads that user's record from the server, fills the controls and hands
 * the deputy list to the embedded OutOfOfficeControl grid. setEnabled runs whenever either check
 * box changes and keeps the fields greyed out as they apply. Save posts a new record built from
 * the controls; only on success does the popup detach itself and raise HandleSaveButtonClicked.
 */
using DevExpress.XtraEditors;
using Syveza.BFOnline.Library.DTO;
using System;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// An administrator's edit of another user's out-of-office: on or off, unlimited or a period,
    /// and a deputy per company (the OutOfOfficeControl grid, listing that user's companies).
    /// </summary>
    public class EditOutOfOfficeControl : PopupControl
    {
        public event EventHandler HandleCancelButtonClicked;
        public event EventHandler HandleSaveButtonClicked;

        public User user { get; set; }

        private readonly CheckEdit chkActive = new CheckEdit();
        private readonly CheckEdit chkUnlimited = new CheckEdit();
        private readonly DateEdit dateStart = new DateEdit();
        private readonly DateEdit dateEnd = new DateEdit();
        private readonly OutOfOfficeControl outOfOfficeControl = new OutOfOfficeControl();

        /// <summary>
        /// 766 px wide instead of PopupControl's default 448, with the grid taking a full-width
        /// row.
        /// </summary>
        public EditOutOfOfficeControl() : base(766)
        {
            AddRow(chkActive).Text = Session.Translate.GetText("OUTOFOFFICE_USE");
            AddRow(chkUnlimited).Text = Session.Translate.GetText("OUTOFOFFICE_UNLIMITED");
            AddLabel(Session.Translate.GetText("OUTOFOFFICE_START_TIME") + " / " + Session.Translate.GetText("OUTOFOFFICE_END_TIME"));
            AddRow(dateStart).Width = 200;
            // The end date goes beside the start date on the same row: x 15 + width 200 + gap 15 =
            // 230. It is added directly rather than through AddRow, so the next row's position
            // does not move down.
            dateEnd.SetBounds(230, dateStart.Top, 200, dateStart.Height);
            Controls.Add(dateEnd);
            AddLabel(Session.Translate.GetText("OUTOFOFFICE_SUBSTITUTES"));
            AddRow(outOfOfficeControl, 201);
            // The error line must come before the buttons, which are placed below it.
            AddErrorLine();
            AddOkButton(Session.Translate.GetText("SAVE"), (s, e) => save());
            AddCancelButton(Session.Translate.GetText("CANCEL"), (s, e) =>
            {
                Detach();
                HandleCancelButtonClicked?.Invoke(this, e);
            });
            chkActive.CheckedChanged += (s, e) => setEnabled();
            chkUnlimited.CheckedChanged += (s, e) => setEnabled();
        }

        public void initialize()
        {
            lblHeader.Text = Session.Translate.GetText("OUTOFOFFICE") + ": " + user.Name;
            // A null reply becomes an empty record, so the controls show out-of-office as off.
            OutOfOfficeInfo ooo = Session.ApiClient.GetOutOfOfficeInfo(user.Id) ?? new OutOfOfficeInfo();

            chkActive.Checked = ooo.Active;
            // An inactive record always shows Unlimited as checked. For example, Active false and
            // Unlimited false gives a checked box, so the dates stay disabled if the switch is
            // later turned on.
            chkUnlimited.Checked = !ooo.Active || ooo.Unlimited;
            dateStart.EditValue = ooo.Active && !ooo.Unlimited ? (object)ooo.StartDate : null;
            dateEnd.EditValue = ooo.Active && !ooo.Unlimited ? (object)ooo.EndDate : null;

            // The grid needs user and DeputyList assigned before its own initialize runs.
            outOfOfficeControl.user = user;
            outOfOfficeControl.DeputyList = ooo.companyDeputies;
            outOfOfficeControl.initialize();
            outOfOfficeControl.SetCaptions();
            // Called directly, because setting Checked to the value it already has raises no
            // CheckedChanged event.
            setEnabled();
        }

        /// <summary>
        /// As on the profile page, nothing but the switch can be edited while out-of-office is off,
        /// and the dates only for a limited period.
        /// </summary>
        private void setEnabled()
        {
            chkUnlimited.Enabled = chkActive.Checked;
            outOfOfficeControl.Enabled = chkActive.Checked;
            dateStart.Enabled = dateEnd.Enabled = chkActive.Checked && !chkUnlimited.Checked;
        }

        private void save()
        {
            OutOfOfficeInfo ooo = new OutOfOfficeInfo()
            {
                Active = chkActive.Checked,
                Unlimited = chkUnlimited.Checked,
                StartDate = dateStart.DateTime,
                EndDate = dateEnd.DateTime,
                companyDeputies = outOfOfficeControl.DeputyList
            };

            // On failure the popup stays open with the values entered, so the user can retry.
            if (!Session.ApiClient.OutOfOfficeInfo_Save(ooo, user.Id))
            {
                ShowError(Session.Translate.GetText("SOMETHING_WENT_WRONG"));
                return;
            }
            Detach();
            HandleSaveButtonClicked?.Invoke(this, EventArgs.Empty);
        }
    }
}
