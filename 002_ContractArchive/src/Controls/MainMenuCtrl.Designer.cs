namespace ContractArchive.Controls
{
    partial class MainMenuCtrl
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.UltraToolbar ultraToolbar1 = new Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1");
            Infragistics.Win.UltraWinToolbars.PopupMenuTool popupMenuTool1 = new Infragistics.Win.UltraWinToolbars.PopupMenuTool("file");
            Infragistics.Win.UltraWinToolbars.PopupMenuTool popupMenuTool2 = new Infragistics.Win.UltraWinToolbars.PopupMenuTool("Creditors");
            Infragistics.Win.UltraWinToolbars.PopupMenuTool popupMenuTool3 = new Infragistics.Win.UltraWinToolbars.PopupMenuTool("Admin");
            Infragistics.Win.UltraWinToolbars.LabelTool labelTool1 = new Infragistics.Win.UltraWinToolbars.LabelTool("Filer");
            Infragistics.Win.UltraWinToolbars.PopupMenuTool popupMenuTool4 = new Infragistics.Win.UltraWinToolbars.PopupMenuTool("file");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool1 = new Infragistics.Win.UltraWinToolbars.ButtonTool("New");
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool2 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Login");
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool3 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Close");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool4 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh");
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool5 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Language");
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool6 = new Infragistics.Win.UltraWinToolbars.ButtonTool("ChangePassword");
            Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool7 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Login");
            Infragistics.Win.Appearance appearance8 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool8 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Close");
            Infragistics.Win.Appearance appearance9 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.PopupMenuTool popupMenuTool5 = new Infragistics.Win.UltraWinToolbars.PopupMenuTool("Admin");
            Infragistics.Win.UltraWinToolbars.PopupMenuTool popupMenuTool6 = new Infragistics.Win.UltraWinToolbars.PopupMenuTool("Security");
            Infragistics.Win.Appearance appearance10 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool9 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Translate");
            Infragistics.Win.Appearance appearance11 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool10 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Reports");
            Infragistics.Win.Appearance appearance12 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool11 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Jobs");
            Infragistics.Win.Appearance appearance13 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool12 = new Infragistics.Win.UltraWinToolbars.ButtonTool("ButtonTool1");
            Infragistics.Win.Appearance appearance14 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.PopupMenuTool popupMenuTool7 = new Infragistics.Win.UltraWinToolbars.PopupMenuTool("Security");
            Infragistics.Win.Appearance appearance15 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool13 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Users");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool14 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Users");
            Infragistics.Win.Appearance appearance16 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool15 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Translate");
            Infragistics.Win.Appearance appearance17 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.PopupMenuTool popupMenuTool8 = new Infragistics.Win.UltraWinToolbars.PopupMenuTool("Creditors");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool16 = new Infragistics.Win.UltraWinToolbars.ButtonTool("SearchCreditor");
            Infragistics.Win.Appearance appearance18 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool17 = new Infragistics.Win.UltraWinToolbars.ButtonTool("AddCreditor");
            Infragistics.Win.Appearance appearance19 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool18 = new Infragistics.Win.UltraWinToolbars.ButtonTool("SearchCreditor");
            Infragistics.Win.Appearance appearance20 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool19 = new Infragistics.Win.UltraWinToolbars.ButtonTool("AddCreditor");
            Infragistics.Win.Appearance appearance21 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool20 = new Infragistics.Win.UltraWinToolbars.ButtonTool("New");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool21 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Reports");
            Infragistics.Win.Appearance appearance22 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool22 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Jobs");
            Infragistics.Win.Appearance appearance23 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool23 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool24 = new Infragistics.Win.UltraWinToolbars.ButtonTool("ButtonTool1");
            this.MainMenuCtrl_Fill_Panel = new Infragistics.Win.Misc.UltraPanel();
            this._MainMenuCtrl_Toolbars_Dock_Area_Left = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this.ultraToolbarsManager1 = new Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(this.components);
            this._MainMenuCtrl_Toolbars_Dock_Area_Right = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._MainMenuCtrl_Toolbars_Dock_Area_Top = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._MainMenuCtrl_Toolbars_Dock_Area_Bottom = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this.ctGlobalUser = new Syveza.BFOnline.Controls.ctrlGlobalUser();
            this.MainMenuCtrl_Fill_Panel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).BeginInit();
            this.SuspendLayout();
            // 
            // MainMenuCtrl_Fill_Panel
            // 
            this.MainMenuCtrl_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default;
            this.MainMenuCtrl_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MainMenuCtrl_Fill_Panel.Location = new System.Drawing.Point(0, 21);
            this.MainMenuCtrl_Fill_Panel.Name = "MainMenuCtrl_Fill_Panel";
            this.MainMenuCtrl_Fill_Panel.Size = new System.Drawing.Size(864, 2);
            this.MainMenuCtrl_Fill_Panel.TabIndex = 0;
            this.MainMenuCtrl_Fill_Panel.PaintClient += new System.Windows.Forms.PaintEventHandler(this.MainMenuCtrl_Fill_Panel_PaintClient);
            // 
            // _MainMenuCtrl_Toolbars_Dock_Area_Left
            // 
            this._MainMenuCtrl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._MainMenuCtrl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(0, 87, 124);
            this._MainMenuCtrl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left;
            this._MainMenuCtrl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.Color.White;
            this._MainMenuCtrl_Toolbars_Dock_Area_Left.Location = new System.Drawing.Point(0, 21);
            this._MainMenuCtrl_Toolbars_Dock_Area_Left.Name = "_MainMenuCtrl_Toolbars_Dock_Area_Left";
            this._MainMenuCtrl_Toolbars_Dock_Area_Left.Size = new System.Drawing.Size(0, 2);
            this._MainMenuCtrl_Toolbars_Dock_Area_Left.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // ultraToolbarsManager1
            // 
            appearance1.BackColor = System.Drawing.Color.FromArgb(0, 87, 124);
            appearance1.ForeColor = System.Drawing.Color.White;
            this.ultraToolbarsManager1.Appearance = appearance1;
            this.ultraToolbarsManager1.DesignerFlags = 1;
            this.ultraToolbarsManager1.DockWithinContainer = this;
            this.ultraToolbarsManager1.LockToolbars = true;
            appearance2.BackColor2 = System.Drawing.SystemColors.Control;
            this.ultraToolbarsManager1.MenuSettings.ToolAppearance = appearance2;
            this.ultraToolbarsManager1.SettingsKey = "MainMenuCtrl.ultraToolbarsManager1";
            this.ultraToolbarsManager1.ShowFullMenusDelay = 500;
            ultraToolbar1.DockedColumn = 0;
            ultraToolbar1.DockedRow = 0;
            ultraToolbar1.FloatingLocation = new System.Drawing.Point(705, 132);
            ultraToolbar1.FloatingSize = new System.Drawing.Size(107, 64);
            ultraToolbar1.IsMainMenuBar = true;
            ultraToolbar1.NonInheritedTools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] {
            popupMenuTool1,
            popupMenuTool2,
            popupMenuTool3});
            ultraToolbar1.Text = "UltraToolbar1";
            this.ultraToolbarsManager1.Toolbars.AddRange(new Infragistics.Win.UltraWinToolbars.UltraToolbar[] {
            ultraToolbar1});
            labelTool1.SharedPropsInternal.Caption = "Filer";
            popupMenuTool4.SharedPropsInternal.Caption = "&Filer";
            appearance3.BackColor = System.Drawing.SystemColors.Control;
            appearance3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool1.InstanceProps.AppearancesSmall.Appearance = appearance3;
            appearance4.BackColor = System.Drawing.SystemColors.Control;
            appearance4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool2.InstanceProps.AppearancesSmall.Appearance = appearance4;
            buttonTool3.InstanceProps.IsFirstInGroup = true;
            appearance5.BackColor = System.Drawing.SystemColors.Control;
            appearance5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool4.InstanceProps.AppearancesSmall.Appearance = appearance5;
            popupMenuTool4.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] {
            buttonTool1,
            buttonTool2,
            buttonTool3,
            buttonTool4});
            appearance6.Image = global::ContractArchive.Properties.Resources.PortraitHS;
            buttonTool5.SharedPropsInternal.AppearancesSmall.Appearance = appearance6;
            buttonTool5.SharedPropsInternal.Caption = "__Sprog";
            buttonTool5.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlL;
            appearance7.Image = global::ContractArchive.Properties.Resources.user;
            buttonTool6.SharedPropsInternal.AppearancesSmall.Appearance = appearance7;
            buttonTool6.SharedPropsInternal.Caption = "__ChangePwd";
            appearance8.Image = global::ContractArchive.Properties.Resources.database1;
            buttonTool7.SharedPropsInternal.AppearancesSmall.Appearance = appearance8;
            buttonTool7.SharedPropsInternal.Caption = "__Login";
            buttonTool7.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlD;
            appearance9.BackColor = System.Drawing.SystemColors.Control;
            appearance9.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool8.SharedPropsInternal.AppearancesSmall.Appearance = appearance9;
            buttonTool8.SharedPropsInternal.Caption = "__Close";
            buttonTool8.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways;
            buttonTool8.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlQ;
            popupMenuTool5.SharedPropsInternal.Caption = "_Administration";
            appearance10.BackColor = System.Drawing.SystemColors.Control;
            appearance10.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            popupMenuTool6.InstanceProps.AppearancesSmall.Appearance = appearance10;
            appearance11.BackColor = System.Drawing.SystemColors.Control;
            appearance11.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool9.InstanceProps.AppearancesSmall.Appearance = appearance11;
            buttonTool9.InstanceProps.IsFirstInGroup = true;
            appearance12.BackColor = System.Drawing.SystemColors.Control;
            appearance12.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool10.InstanceProps.AppearancesSmall.Appearance = appearance12;
            appearance13.BackColor = System.Drawing.SystemColors.Control;
            appearance13.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool11.InstanceProps.AppearancesSmall.Appearance = appearance13;
            appearance14.BackColor = System.Drawing.SystemColors.Control;
            appearance14.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool12.InstanceProps.AppearancesSmall.Appearance = appearance14;
            popupMenuTool5.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] {
            popupMenuTool6,
            buttonTool9,
            buttonTool10,
            buttonTool11,
            buttonTool12});
            appearance15.Image = global::ContractArchive.Properties.Resources.ProtectFormHS;
            popupMenuTool7.SharedPropsInternal.AppearancesSmall.Appearance = appearance15;
            popupMenuTool7.SharedPropsInternal.Caption = "Security";
            popupMenuTool7.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] {
            buttonTool13});
            appearance16.Image = global::ContractArchive.Properties.Resources.user;
            buttonTool14.SharedPropsInternal.AppearancesSmall.Appearance = appearance16;
            buttonTool14.SharedPropsInternal.Caption = "_Users";
            appearance17.Image = global::ContractArchive.Properties.Resources.PortraitHS;
            buttonTool15.SharedPropsInternal.AppearancesSmall.Appearance = appearance17;
            buttonTool15.SharedPropsInternal.Caption = "Translate";
            popupMenuTool8.SharedPropsInternal.Caption = "_Creditors";
            appearance18.BackColor = System.Drawing.SystemColors.Control;
            appearance18.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool16.InstanceProps.AppearancesSmall.Appearance = appearance18;
            appearance19.BackColor = System.Drawing.SystemColors.Control;
            appearance19.ForeColor = System.Drawing.SystemColors.ActiveCaptionText;
            buttonTool17.InstanceProps.AppearancesSmall.Appearance = appearance19;
            popupMenuTool8.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] {
            buttonTool16,
            buttonTool17});
            appearance20.Image = global::ContractArchive.Properties.Resources.ZoomHS;
            buttonTool18.SharedPropsInternal.AppearancesSmall.Appearance = appearance20;
            buttonTool18.SharedPropsInternal.Caption = "_Search";
            buttonTool18.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlK;
            appearance21.Image = global::ContractArchive.Properties.Resources.AddTableHS;
            buttonTool19.SharedPropsInternal.AppearancesSmall.Appearance = appearance21;
            buttonTool19.SharedPropsInternal.Caption = "_Add";
            buttonTool19.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlIns;
            buttonTool20.SharedPropsInternal.Caption = "__New";
            buttonTool20.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlN;
            appearance22.Image = global::ContractArchive.Properties.Resources.graphhs;
            buttonTool21.SharedPropsInternal.AppearancesSmall.Appearance = appearance22;
            buttonTool21.SharedPropsInternal.Caption = "Reports";
            appearance23.Image = global::ContractArchive.Properties.Resources.MonthlyViewHS;
            buttonTool22.SharedPropsInternal.AppearancesSmall.Appearance = appearance23;
            buttonTool22.SharedPropsInternal.Caption = "Jobs";
            buttonTool22.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways;
            buttonTool23.SharedPropsInternal.Caption = "Refresh";
            buttonTool24.SharedPropsInternal.Caption = "ButtonTool1";
            buttonTool24.SharedPropsInternal.CustomizerCaption = "film";
            this.ultraToolbarsManager1.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] {
            labelTool1,
            popupMenuTool4,
            buttonTool5,
            buttonTool6,
            buttonTool7,
            buttonTool8,
            popupMenuTool5,
            popupMenuTool7,
            buttonTool14,
            buttonTool15,
            popupMenuTool8,
            buttonTool18,
            buttonTool19,
            buttonTool20,
            buttonTool21,
            buttonTool22,
            buttonTool23,
            buttonTool24});
            this.ultraToolbarsManager1.BeforeToolbarListDropdown += new Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventHandler(this.ultraToolbarsManager1_BeforeToolbarListDropdown);
            this.ultraToolbarsManager1.ToolClick += new Infragistics.Win.UltraWinToolbars.ToolClickEventHandler(this.ultraToolbarsManager1_ToolClick);
            // 
            // _MainMenuCtrl_Toolbars_Dock_Area_Right
            // 
            this._MainMenuCtrl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._MainMenuCtrl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(0, 87, 124);
            this._MainMenuCtrl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right;
            this._MainMenuCtrl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.Color.White;
            this._MainMenuCtrl_Toolbars_Dock_Area_Right.Location = new System.Drawing.Point(864, 21);
            this._MainMenuCtrl_Toolbars_Dock_Area_Right.Name = "_MainMenuCtrl_Toolbars_Dock_Area_Right";
            this._MainMenuCtrl_Toolbars_Dock_Area_Right.Size = new System.Drawing.Size(0, 2);
            this._MainMenuCtrl_Toolbars_Dock_Area_Right.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // _MainMenuCtrl_Toolbars_Dock_Area_Top
            // 
            this._MainMenuCtrl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._MainMenuCtrl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(0, 87, 124);
            this._MainMenuCtrl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top;
            this._MainMenuCtrl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.Color.White;
            this._MainMenuCtrl_Toolbars_Dock_Area_Top.Location = new System.Drawing.Point(0, 0);
            this._MainMenuCtrl_Toolbars_Dock_Area_Top.Name = "_MainMenuCtrl_Toolbars_Dock_Area_Top";
            this._MainMenuCtrl_Toolbars_Dock_Area_Top.Size = new System.Drawing.Size(864, 21);
            this._MainMenuCtrl_Toolbars_Dock_Area_Top.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // _MainMenuCtrl_Toolbars_Dock_Area_Bottom
            // 
            this._MainMenuCtrl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this._MainMenuCtrl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(0, 87, 124);
            this._MainMenuCtrl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom;
            this._MainMenuCtrl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.Color.White;
            this._MainMenuCtrl_Toolbars_Dock_Area_Bottom.Location = new System.Drawing.Point(0, 23);
            this._MainMenuCtrl_Toolbars_Dock_Area_Bottom.Name = "_MainMenuCtrl_Toolbars_Dock_Area_Bottom";
            this._MainMenuCtrl_Toolbars_Dock_Area_Bottom.Size = new System.Drawing.Size(864, 0);
            this._MainMenuCtrl_Toolbars_Dock_Area_Bottom.ToolbarsManager = this.ultraToolbarsManager1;
            // 
            // ctGlobalUser
            // 
            this.ctGlobalUser.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.ctGlobalUser.BackColor = System.Drawing.Color.Transparent;
            this.ctGlobalUser.ForeColor = System.Drawing.Color.White;
            this.ctGlobalUser.Location = new System.Drawing.Point(725, 0);
            this.ctGlobalUser.Name = "ctGlobalUser";
            this.ctGlobalUser.Size = new System.Drawing.Size(139, 20);
            this.ctGlobalUser.TabIndex = 0;
            this.ctGlobalUser.Visible = false;
            // 
            // MainMenuCtrl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.BackColor = System.Drawing.Color.FromArgb(0, 87, 124);
            this.Controls.Add(this.ctGlobalUser);
            this.Controls.Add(this.MainMenuCtrl_Fill_Panel);
            this.Controls.Add(this._MainMenuCtrl_Toolbars_Dock_Area_Left);
            this.Controls.Add(this._MainMenuCtrl_Toolbars_Dock_Area_Right);
            this.Controls.Add(this._MainMenuCtrl_Toolbars_Dock_Area_Bottom);
            this.Controls.Add(this._MainMenuCtrl_Toolbars_Dock_Area_Top);
            this.Name = "MainMenuCtrl";
            this.Size = new System.Drawing.Size(864, 23);
            this.MainMenuCtrl_Fill_Panel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManager1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Infragistics.Win.UltraWinToolbars.UltraToolbarsManager ultraToolbarsManager1;
        private Infragistics.Win.Misc.UltraPanel MainMenuCtrl_Fill_Panel;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _MainMenuCtrl_Toolbars_Dock_Area_Left;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _MainMenuCtrl_Toolbars_Dock_Area_Right;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _MainMenuCtrl_Toolbars_Dock_Area_Bottom;
        private Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea _MainMenuCtrl_Toolbars_Dock_Area_Top;
        private Syveza.BFOnline.Controls.ctrlGlobalUser ctGlobalUser;
    }
}
