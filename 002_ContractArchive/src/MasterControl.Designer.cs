namespace ContractArchive
{
    partial class MasterControl
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Infragistics.Win.UltraWinDock.UltraDockManager ultraDockManager1;
        private Infragistics.Win.UltraWinDock.AutoHideControl _MasterControlAutoHideControl;
        private Infragistics.Win.UltraWinDock.UnpinnedTabArea _MasterControlUnpinnedTabAreaBottom;
        private Infragistics.Win.UltraWinDock.UnpinnedTabArea _MasterControlUnpinnedTabAreaTop;
        private Infragistics.Win.UltraWinDock.UnpinnedTabArea _MasterControlUnpinnedTabAreaRight;
        private Infragistics.Win.UltraWinDock.UnpinnedTabArea _MasterControlUnpinnedTabAreaLeft;
        private ContractList contractList1;
        private Controls.MainMenuCtrl mainMenuCtrl1;
        private Infragistics.Win.Misc.UltraExpandableGroupBox alarmGroupBox;
        private Infragistics.Win.Misc.UltraExpandableGroupBoxPanel ultraExpandableGroupBoxPanel1;
        private DesktopAlarmControl desktopAlarmControl;
        private ItemDetails itemDetails1;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ultraDockManager1 = new Infragistics.Win.UltraWinDock.UltraDockManager(this.components);
            this._MasterControlUnpinnedTabAreaLeft = new Infragistics.Win.UltraWinDock.UnpinnedTabArea();
            this._MasterControlUnpinnedTabAreaRight = new Infragistics.Win.UltraWinDock.UnpinnedTabArea();
            this._MasterControlUnpinnedTabAreaTop = new Infragistics.Win.UltraWinDock.UnpinnedTabArea();
            this._MasterControlUnpinnedTabAreaBottom = new Infragistics.Win.UltraWinDock.UnpinnedTabArea();
            this._MasterControlAutoHideControl = new Infragistics.Win.UltraWinDock.AutoHideControl();
            this.alarmGroupBox = new Infragistics.Win.Misc.UltraExpandableGroupBox();
            this.ultraExpandableGroupBoxPanel1 = new Infragistics.Win.Misc.UltraExpandableGroupBoxPanel();
            this.desktopAlarmControl = new ContractArchive.DesktopAlarmControl();
            this.itemDetails1 = new ContractArchive.ItemDetails();
            this.contractList1 = new ContractArchive.ContractList();
            this.mainMenuCtrl1 = new ContractArchive.Controls.MainMenuCtrl();
            ((System.ComponentModel.ISupportInitialize)(this.ultraDockManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.alarmGroupBox)).BeginInit();
            this.alarmGroupBox.SuspendLayout();
            this.ultraExpandableGroupBoxPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // ultraDockManager1
            // 
            this.ultraDockManager1.CompressUnpinnedTabs = false;
            this.ultraDockManager1.HostControl = this;
            this.ultraDockManager1.LayoutStyle = ((Infragistics.Win.UltraWinDock.DockAreaLayoutStyle)(1));
            this.ultraDockManager1.SettingsKey = "MasterControl.ultraDockManager1";
            this.ultraDockManager1.WindowStyle = ((Infragistics.Win.UltraWinDock.WindowStyle)(4));
            // 
            // _MasterControlUnpinnedTabAreaLeft
            // 
            this._MasterControlUnpinnedTabAreaLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this._MasterControlUnpinnedTabAreaLeft.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this._MasterControlUnpinnedTabAreaLeft.Location = new System.Drawing.Point(0, 0);
            this._MasterControlUnpinnedTabAreaLeft.Name = "_MasterControlUnpinnedTabAreaLeft";
            this._MasterControlUnpinnedTabAreaLeft.Owner = this.ultraDockManager1;
            this._MasterControlUnpinnedTabAreaLeft.Size = new System.Drawing.Size(0, 601);
            this._MasterControlUnpinnedTabAreaLeft.TabIndex = 1;
            // 
            // _MasterControlUnpinnedTabAreaRight
            // 
            this._MasterControlUnpinnedTabAreaRight.Dock = System.Windows.Forms.DockStyle.Right;
            this._MasterControlUnpinnedTabAreaRight.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this._MasterControlUnpinnedTabAreaRight.Location = new System.Drawing.Point(1033, 0);
            this._MasterControlUnpinnedTabAreaRight.Name = "_MasterControlUnpinnedTabAreaRight";
            this._MasterControlUnpinnedTabAreaRight.Owner = this.ultraDockManager1;
            this._MasterControlUnpinnedTabAreaRight.Size = new System.Drawing.Size(0, 601);
            this._MasterControlUnpinnedTabAreaRight.TabIndex = 2;
            // 
            // _MasterControlUnpinnedTabAreaTop
            // 
            this._MasterControlUnpinnedTabAreaTop.Dock = System.Windows.Forms.DockStyle.Top;
            this._MasterControlUnpinnedTabAreaTop.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this._MasterControlUnpinnedTabAreaTop.Location = new System.Drawing.Point(0, 0);
            this._MasterControlUnpinnedTabAreaTop.Name = "_MasterControlUnpinnedTabAreaTop";
            this._MasterControlUnpinnedTabAreaTop.Owner = this.ultraDockManager1;
            this._MasterControlUnpinnedTabAreaTop.Size = new System.Drawing.Size(1033, 0);
            this._MasterControlUnpinnedTabAreaTop.TabIndex = 3;
            // 
            // _MasterControlUnpinnedTabAreaBottom
            // 
            this._MasterControlUnpinnedTabAreaBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this._MasterControlUnpinnedTabAreaBottom.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this._MasterControlUnpinnedTabAreaBottom.Location = new System.Drawing.Point(0, 601);
            this._MasterControlUnpinnedTabAreaBottom.Name = "_MasterControlUnpinnedTabAreaBottom";
            this._MasterControlUnpinnedTabAreaBottom.Owner = this.ultraDockManager1;
            this._MasterControlUnpinnedTabAreaBottom.Size = new System.Drawing.Size(1033, 0);
            this._MasterControlUnpinnedTabAreaBottom.TabIndex = 4;
            // 
            // _MasterControlAutoHideControl
            // 
            this._MasterControlAutoHideControl.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this._MasterControlAutoHideControl.Location = new System.Drawing.Point(0, 0);
            this._MasterControlAutoHideControl.Name = "_MasterControlAutoHideControl";
            this._MasterControlAutoHideControl.Owner = this.ultraDockManager1;
            this._MasterControlAutoHideControl.Size = new System.Drawing.Size(829, 0);
            this._MasterControlAutoHideControl.TabIndex = 5;
            // 
            // alarmGroupBox
            // 
            this.alarmGroupBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.alarmGroupBox.CaptionAlignment = ((Infragistics.Win.Misc.GroupBoxCaptionAlignment)(3));
            this.alarmGroupBox.Controls.Add(this.ultraExpandableGroupBoxPanel1);
            this.alarmGroupBox.ExpandedSize = new System.Drawing.Size(400, 291);
            this.alarmGroupBox.ExpansionIndicator = ((Infragistics.Win.Misc.GroupBoxExpansionIndicator)(3));
            this.alarmGroupBox.HeaderPosition = ((Infragistics.Win.Misc.GroupBoxHeaderPosition)(3));
            this.alarmGroupBox.Location = new System.Drawing.Point(621, 19);
            this.alarmGroupBox.MaximumSize = new System.Drawing.Size(400, 291);
            this.alarmGroupBox.Name = "alarmGroupBox";
            this.alarmGroupBox.Size = new System.Drawing.Size(400, 291);
            this.alarmGroupBox.StyleSetName = "AlarmBoks";
            this.alarmGroupBox.TabIndex = 9;
            this.alarmGroupBox.Text = "Alarmer";
            this.alarmGroupBox.ViewStyle = ((Infragistics.Win.Misc.GroupBoxViewStyle)(5));
            this.alarmGroupBox.Visible = false;
            this.alarmGroupBox.ExpandedStateChanging += new System.ComponentModel.CancelEventHandler(this.alarmGroupBox_ExpandedStateChanging);
            // 
            // ultraExpandableGroupBoxPanel1
            // 
            this.ultraExpandableGroupBoxPanel1.Controls.Add(this.desktopAlarmControl);
            this.ultraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ultraExpandableGroupBoxPanel1.Location = new System.Drawing.Point(3, 24);
            this.ultraExpandableGroupBoxPanel1.Name = "ultraExpandableGroupBoxPanel1";
            this.ultraExpandableGroupBoxPanel1.Size = new System.Drawing.Size(394, 264);
            this.ultraExpandableGroupBoxPanel1.TabIndex = 0;
            // 
            // desktopAlarmControl
            // 
            this.desktopAlarmControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.desktopAlarmControl.Location = new System.Drawing.Point(0, 0);
            this.desktopAlarmControl.Name = "desktopAlarmControl";
            this.desktopAlarmControl.Size = new System.Drawing.Size(394, 264);
            this.desktopAlarmControl.TabIndex = 0;
            // 
            // itemDetails1
            // 
            this.itemDetails1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.itemDetails1.AutoScroll = true;
            this.itemDetails1.BackColor = System.Drawing.Color.White;
            this.itemDetails1.Enabled = false;
            this.itemDetails1.Location = new System.Drawing.Point(0, 20);
            this.itemDetails1.Name = "itemDetails1";
            this.itemDetails1.Size = new System.Drawing.Size(1033, 581);
            this.itemDetails1.TabIndex = 11;
            this.itemDetails1.Visible = false;
            // 
            // contractList1
            // 
            this.contractList1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.contractList1.Location = new System.Drawing.Point(0, 20);
            this.contractList1.Name = "contractList1";
            this.contractList1.Size = new System.Drawing.Size(1033, 581);
            this.contractList1.TabIndex = 7;
            // 
            // mainMenuCtrl1
            // 
            this.mainMenuCtrl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(87)))), ((int)(((byte)(124)))));
            this.mainMenuCtrl1.Dock = System.Windows.Forms.DockStyle.Top;
            this.mainMenuCtrl1.Location = new System.Drawing.Point(0, 0);
            this.mainMenuCtrl1.Name = "mainMenuCtrl1";
            this.mainMenuCtrl1.Size = new System.Drawing.Size(1033, 20);
            this.mainMenuCtrl1.TabIndex = 6;
            // 
            // MasterControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this._MasterControlAutoHideControl);
            this.Controls.Add(this.alarmGroupBox);
            this.Controls.Add(this.itemDetails1);
            this.Controls.Add(this.contractList1);
            this.Controls.Add(this.mainMenuCtrl1);
            this.Controls.Add(this._MasterControlUnpinnedTabAreaBottom);
            this.Controls.Add(this._MasterControlUnpinnedTabAreaTop);
            this.Controls.Add(this._MasterControlUnpinnedTabAreaRight);
            this.Controls.Add(this._MasterControlUnpinnedTabAreaLeft);
            this.Name = "MasterControl";
            this.Size = new System.Drawing.Size(1033, 601);
            ((System.ComponentModel.ISupportInitialize)(this.ultraDockManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.alarmGroupBox)).EndInit();
            this.alarmGroupBox.ResumeLayout(false);
            this.ultraExpandableGroupBoxPanel1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion
    }
}
