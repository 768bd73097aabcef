/*
 * Hosts the main menu, the contract list, the contract details view and the collapsible alarm box,
 * and switches between list and details by toggling their visibility. The constructor only loads
 * the style library and follows language changes; Initialize must be called afterwards to hand the
 * shared Session to the child controls and wire their events. Whenever alarms change or a contract
 * is saved, the alarm list is reloaded, the box is resized and hidden when empty, and its caption
 * is rebuilt with the current count.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Infragistics.Win.AppStyling;
using Infragistics.Win.AppStyling.Styles;

using static Syveza.SharedSession;

namespace ContractArchive
{
    public partial class MasterControl : UserControl
    {
        public MasterControl()
        {
            InitializeComponent();
            Infragistics.Win.AppStyling.StyleManager.Load("Contract.isl");

            Session.Translate.onLanguageChanged += Translate_onLanguageChanged;
        }

        private void Translate_onLanguageChanged()
        {
            SetupCaptions();
        }

        private void SetupCaptions()
        {
            // The alarm count is passed into the translated caption text, so this must run after
            // each reload to keep the number current.
            this.alarmGroupBox.Text = Session.Translate.GetText("CONTRACT_DesktopAlarmCaption", desktopAlarmControl.AlarmCount.ToString());
        }

        /// <summary>
        /// Initialize form's components
        /// </summary>
        public void Initialize()
        {
            this.mainMenuCtrl1.Initialize();
            this.mainMenuCtrl1.NewContract += MainMenuCtrl1_NewContract;
            this.mainMenuCtrl1.RefreshContractList += MainMenuCtrl1_RefreshContractList;

            // Setup contract list
            this.contractList1.Initialize(Session);
            this.itemDetails1.Initialize(Session);
            this.itemDetails1.Closed += ItemDetails1_Closed;
            this.itemDetails1.Saved += ItemDetails1_Saved;
            this.itemDetails1.Visible = false;
            this.contractList1.Create += ContractList1_Create;
            this.contractList1.ShowContractItem += ContractList1_ShowContractItem;

            // Setup desktop alarms
            this.desktopAlarmControl.Updated += DesktopAlarmControl_Updated;
            this.desktopAlarmControl.Initialize(Session);
            // Opening an alarm uses the same handler as the contract list, replacing the list with
            // the details view.
            this.desktopAlarmControl.ShowContractItem += ContractList1_ShowContractItem;

            // The height is capped so that it plus 30 stays within 291, the group box's maximum
            // height; for example ControlHeight 400 becomes 261, and the box becomes 266 plus the
            // caption and border size measured in delta.
            int h = this.desktopAlarmControl.ControlHeight;
            if (h + 30 > 291) h = 291 - 30;
            int delta = this.alarmGroupBox.Height - this.alarmGroupBox.DisplayRectangle.Height;
            this.alarmGroupBox.Height = h + 5 + delta;
            if (this.desktopAlarmControl.AlarmCount > 0)
                this.alarmGroupBox.Visible = true; else
                this.alarmGroupBox.Visible = false;

            SetupCaptions();
        }

        private void MainMenuCtrl1_NewContract(object sender, EventArgs e)
        {
            CreateNewContract();
        }

        private void MainMenuCtrl1_RefreshContractList()
        {
            this.contractList1.Initialize(Session);
        }

        /// <summary>
        /// Reloads the alarms from the database rather than editing the current list, then repeats
        /// the sizing, visibility and caption steps of Initialize.
        /// </summary>
        private void UpdateDesktopAlarm()
        {
            this.desktopAlarmControl.Initialize(Session);
            int h = this.desktopAlarmControl.ControlHeight;
            if (h + 30 > 291) h = 291 - 30;
            int delta = this.alarmGroupBox.Height - this.alarmGroupBox.DisplayRectangle.Height;
            this.alarmGroupBox.Height = h + 5 + delta;
            if (this.desktopAlarmControl.AlarmCount > 0)
                this.alarmGroupBox.Visible = true;
            else
                this.alarmGroupBox.Visible = false;

            SetupCaptions();
        }

        private void DesktopAlarmControl_Updated(object sender, DesktopAlarmUpdated e)
        {
            UpdateDesktopAlarm();
        }

        // Called when the contract details view is closed
        private void ItemDetails1_Closed(object Sender, EventArgs Argument)
        {
            this.itemDetails1.Visible = false;
            this.contractList1.Visible = true;
        }

        private void ItemDetails1_Saved(object Sender, SavedEventArgs Argument)
        {
            // After a save, both the contract list and the alarm list are reloaded from the
            // session.
            this.contractList1.Initialize(Session);

            this.desktopAlarmControl.Initialize(Session);
            UpdateDesktopAlarm();
        }

        private void CreateNewContract()
        {
            // List and details occupy the same area, so only one of them is visible at a time.
            this.contractList1.Visible = false;
            this.itemDetails1.Create();
            this.itemDetails1.Visible = true;
        }

        private void ContractList1_Create(object Sender, EventArgs Argument)
        {
            CreateNewContract();
        }

        private void ContractList1_ShowContractItem(Guid contractId)
        {
            this.contractList1.Visible = false;
            this.itemDetails1.Open(contractId);
            this.itemDetails1.Visible = true;
        }

        private void alarmGroupBox_ExpandedStateChanging(object sender, CancelEventArgs e)
        {
            if (this.alarmGroupBox.Expanded)
            {
            }
        }
	}
}
