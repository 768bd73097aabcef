/*
 * Shows one contract alarm as a small WinForms card: a group box headed by contract number and
 * vendor name, a label with the alarm text, and a check box. Assigning ContractItem fills both
 * texts through ApplyItemData and getAlarmText. Ticking the check box raises RemoveAlarm carrying
 * that same item. Double-clicks on the group box or label are forwarded as this control's own
 * DoubleClick.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Syveza.BFOnline.Controls;
using static Syveza.SharedSession;
using Infragistics.Win;
using Infragistics.Win.Misc;

namespace ContractArchive
{
    public class AlarmItemControl : UserControl
    {

        /// <summary>
        /// Stays null until ContractItem is assigned; ApplyItemData and getAlarmText read its
        /// members without a null check.
        /// </summary>
        ContractAlarmInfo _contractItem = null;
        private UltraGroupBox itemGroupBox;
        private Infragistics.Win.UltraWinEditors.UltraCheckEditor ultraCheckEditor1;
        private UltraLabel contractAlarmText;
        private IContainer components = null;

        public event EventHandler<RemoveAlarmEventArgs> RemoveAlarm = null;

        public AlarmItemControl()
        {
            InitializeComponent();
        }

        // Apply contract item to this control
        public ContractAlarmInfo ContractItem
        {
            set
            {
                _contractItem = value;
                ApplyItemData();
            }
            get
            {
                return _contractItem;
            }
        }

        // Apply contract item data to control
        private void ApplyItemData()
        {
            itemGroupBox.Text = _contractItem.ContractNo + " - " + _contractItem.VendorName;
            contractAlarmText.Text = getAlarmText();
        }

        // Fire alarm discard for this alarm item
        private void DoDiscardAlarm()
        {
            try
            {
                // Copying the delegate to a local keeps the null check and the call on the same
                // handler list, even if a subscriber detaches in between.
                EventHandler<RemoveAlarmEventArgs> eventItem = RemoveAlarm;
                if (eventItem != null)
                    eventItem(this, new RemoveAlarmEventArgs(_contractItem));
            }
            catch (Exception e)
            {
                // A handler's exception is reported here and not rethrown, so it does not escape
                // the check box's CheckedChanged event.
                Session.Exceptions.Report("AlarmItemContrl.DoDiscardAlarm: " + e.Message, e);
            }
        }

        // Build alarm description text
        private string getAlarmText()
        {
            TimeSpan value = new TimeSpan();

            // The count is whole days from today to the chosen date; TimeSpan.Days truncates
            // toward zero, so a date 10 days and 6 hours ahead gives "10", and a past date gives a
            // negative number.
            switch (_contractItem.AlarmType)
            {
                case 1:
                    value = _contractItem.Expire.Subtract(DateTime.Today);
                    return Session.Translate.GetText("ContractAlarmExpire", value.Days.ToString());
                case 2:
                    value = _contractItem.Renegotiation.Subtract(DateTime.Today);
                    return Session.Translate.GetText("ContractAlarmRenegotiate", value.Days.ToString());
                case 3:
                    value = _contractItem.Terminiation.Subtract(DateTime.Today);
                    return Session.Translate.GetText("ContractAlarmTerminate", value.Days.ToString());
                // Any other AlarmType gets this fixed, untranslated text.
                default:
                    return ">Ukendt Alarm type>";
            }
        }

        // This property allows to set alarm description text from outside
        public string AlarmDescription
        {
            // Overwrites the text built by getAlarmText until ContractItem is assigned again.
            set
            {
                contractAlarmText.Text = value;
            }
            get
            {
                return contractAlarmText.Text;
            }
        }

        private void ultraCheckEditor1_CheckedChanged(object sender, EventArgs e)
        {

        }

        private void ultraGroupBox1_Click(object sender, EventArgs e)
        {

        }

        private void itemGroupBox_DoubleClick(object sender, EventArgs e)
        {
            // Lets a container handle double-clicks on any part of the card through one
            // DoubleClick subscription.
            OnDoubleClick(EventArgs.Empty);
        }

        private void contractAlarmText_DoubleClick(object sender, EventArgs e)
        {
            OnDoubleClick(EventArgs.Empty);
        }

        private void ultraCheckEditor1_CheckedChanged_1(object sender, EventArgs e)
        {
            // Only checking fires the discard; unchecking does nothing, and the box is not reset
            // afterwards.
            if (ultraCheckEditor1.Checked) DoDiscardAlarm();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            this.itemGroupBox = new Infragistics.Win.Misc.UltraGroupBox();
            this.contractAlarmText = new Infragistics.Win.Misc.UltraLabel();
            this.ultraCheckEditor1 = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            ((System.ComponentModel.ISupportInitialize)(this.itemGroupBox)).BeginInit();
            this.itemGroupBox.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ultraCheckEditor1)).BeginInit();
            this.SuspendLayout();
            // 
            // itemGroupBox
            // 
            this.itemGroupBox.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2007Ribbon;
            this.itemGroupBox.Controls.Add(this.contractAlarmText);
            this.itemGroupBox.Controls.Add(this.ultraCheckEditor1);
            this.itemGroupBox.Dock = System.Windows.Forms.DockStyle.Fill;
            appearance1.FontData.BoldAsString = "True";
            this.itemGroupBox.HeaderAppearance = appearance1;
            this.itemGroupBox.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopOutsideBorder;
            this.itemGroupBox.Location = new System.Drawing.Point(0, 0);
            this.itemGroupBox.Name = "itemGroupBox";
            this.itemGroupBox.Size = new System.Drawing.Size(246, 40);
            this.itemGroupBox.TabIndex = 0;
            this.itemGroupBox.Text = "Testing";
            this.itemGroupBox.Click += new System.EventHandler(this.ultraGroupBox1_Click);
            this.itemGroupBox.DoubleClick += new System.EventHandler(this.itemGroupBox_DoubleClick);
            // 
            // contractAlarmText
            // 
            this.contractAlarmText.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            appearance2.BackColor = System.Drawing.Color.Transparent;
            this.contractAlarmText.Appearance = appearance2;
            this.contractAlarmText.Location = new System.Drawing.Point(4, 19);
            this.contractAlarmText.Name = "contractAlarmText";
            this.contractAlarmText.Size = new System.Drawing.Size(217, 17);
            this.contractAlarmText.TabIndex = 3;
            this.contractAlarmText.Text = "ultraLabel1";
            this.contractAlarmText.DoubleClick += new System.EventHandler(this.contractAlarmText_DoubleClick);
            // 
            // ultraCheckEditor1
            // 
            this.ultraCheckEditor1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            appearance3.BackColor = System.Drawing.Color.Transparent;
            this.ultraCheckEditor1.Appearance = appearance3;
            this.ultraCheckEditor1.BackColor = System.Drawing.Color.Transparent;
            this.ultraCheckEditor1.BackColorInternal = System.Drawing.Color.Transparent;
            this.ultraCheckEditor1.Location = new System.Drawing.Point(227, 19);
            this.ultraCheckEditor1.Name = "ultraCheckEditor1";
            this.ultraCheckEditor1.Size = new System.Drawing.Size(16, 17);
            this.ultraCheckEditor1.TabIndex = 2;
            this.ultraCheckEditor1.CheckedChanged += new System.EventHandler(this.ultraCheckEditor1_CheckedChanged_1);
            // 
            // AlarmItemControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.itemGroupBox);
            this.Name = "AlarmItemControl";
            this.Size = new System.Drawing.Size(246, 40);
            ((System.ComponentModel.ISupportInitialize)(this.itemGroupBox)).EndInit();
            this.itemGroupBox.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.ultraCheckEditor1)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
