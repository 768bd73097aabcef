namespace SyveZa.BatchFlow4.Controls.NovemberFirst.Controls
{
    partial class ctrlNovemberFirstAdministration
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ctrlNovemberFirstAdministration));
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance8 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance9 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance10 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance11 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance12 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance13 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance14 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance15 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance16 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance17 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance18 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance19 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance20 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance21 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance22 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance23 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance24 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance25 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance26 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance27 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance28 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance29 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance30 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance31 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance32 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance33 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance34 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance35 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance36 = new Infragistics.Win.Appearance();
            this.tabNovemberFirstAdministration = new System.Windows.Forms.TabControl();
            this.tabPaymentFlow = new System.Windows.Forms.TabPage();
            this.tableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.lwPaymentApprovers = new System.Windows.Forms.ListView();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.lwPaymentFlowUsers = new System.Windows.Forms.ListView();
            this.lblPaymentApprovers = new System.Windows.Forms.Label();
            this.lblPaymentFlow = new System.Windows.Forms.Label();
            this.lblPayAfter = new System.Windows.Forms.Label();
            this.lblApprovements = new System.Windows.Forms.Label();
            this.nudNumberOfApprovers = new System.Windows.Forms.NumericUpDown();
            this.btnAdd = new System.Windows.Forms.Button();
            this.btnRemove = new System.Windows.Forms.Button();
            this.tabNovemberFirstAccounts = new System.Windows.Forms.TabPage();
            this.tableLayoutPanel3 = new System.Windows.Forms.TableLayoutPanel();
            this.grpFinanceAccounts = new System.Windows.Forms.GroupBox();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblAccount = new System.Windows.Forms.Label();
            this.lblFeeAccount = new System.Windows.Forms.Label();
            this.cboAccount = new Infragistics.Win.UltraWinGrid.UltraCombo();
            this.cboFeeAccount = new Infragistics.Win.UltraWinGrid.UltraCombo();
            this.lblExchangeDifferenceAccount = new System.Windows.Forms.Label();
            this.cboExchangeDifferenceAccount = new Infragistics.Win.UltraWinGrid.UltraCombo();
            this.grpBankAccounts = new System.Windows.Forms.GroupBox();
            this.tableLayoutPanel4 = new System.Windows.Forms.TableLayoutPanel();
            this.lblSenderBankAccount = new System.Windows.Forms.Label();
            this.txtSenderBankAccount = new Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit();
            this.tabAdminLog = new System.Windows.Forms.TabPage();
            this.ctrlAdminLog = new SyveZa.BatchFlow4.Controls.AdminLog.Controls.ctrlAdminLog();
            this.tabNovemberFirstAdministration.SuspendLayout();
            this.tabPaymentFlow.SuspendLayout();
            this.tableLayoutPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudNumberOfApprovers)).BeginInit();
            this.tabNovemberFirstAccounts.SuspendLayout();
            this.tableLayoutPanel3.SuspendLayout();
            this.grpFinanceAccounts.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboAccount)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboFeeAccount)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboExchangeDifferenceAccount)).BeginInit();
            this.grpBankAccounts.SuspendLayout();
            this.tableLayoutPanel4.SuspendLayout();
            this.tabAdminLog.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabNovemberFirstAdministration
            // 
            this.tabNovemberFirstAdministration.Controls.Add(this.tabPaymentFlow);
            this.tabNovemberFirstAdministration.Controls.Add(this.tabNovemberFirstAccounts);
            this.tabNovemberFirstAdministration.Controls.Add(this.tabAdminLog);
            this.tabNovemberFirstAdministration.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabNovemberFirstAdministration.Location = new System.Drawing.Point(0, 0);
            this.tabNovemberFirstAdministration.Name = "tabNovemberFirstAdministration";
            this.tabNovemberFirstAdministration.SelectedIndex = 0;
            this.tabNovemberFirstAdministration.Size = new System.Drawing.Size(595, 354);
            this.tabNovemberFirstAdministration.TabIndex = 0;
            // 
            // tabPaymentFlow
            // 
            this.tabPaymentFlow.Controls.Add(this.tableLayoutPanel2);
            this.tabPaymentFlow.Location = new System.Drawing.Point(4, 22);
            this.tabPaymentFlow.Name = "tabPaymentFlow";
            this.tabPaymentFlow.Padding = new System.Windows.Forms.Padding(3);
            this.tabPaymentFlow.Size = new System.Drawing.Size(587, 328);
            this.tabPaymentFlow.TabIndex = 0;
            this.tabPaymentFlow.Text = "_tabPaymentFlow";
            this.tabPaymentFlow.UseVisualStyleBackColor = true;
            // 
            // tableLayoutPanel2
            // 
            this.tableLayoutPanel2.ColumnCount = 5;
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel2.Controls.Add(this.lwPaymentApprovers, 0, 1);
            this.tableLayoutPanel2.Controls.Add(this.lwPaymentFlowUsers, 2, 1);
            this.tableLayoutPanel2.Controls.Add(this.lblPaymentApprovers, 0, 0);
            this.tableLayoutPanel2.Controls.Add(this.lblPaymentFlow, 2, 0);
            this.tableLayoutPanel2.Controls.Add(this.lblPayAfter, 2, 3);
            this.tableLayoutPanel2.Controls.Add(this.lblApprovements, 4, 3);
            this.tableLayoutPanel2.Controls.Add(this.nudNumberOfApprovers, 3, 3);
            this.tableLayoutPanel2.Controls.Add(this.btnAdd, 1, 1);
            this.tableLayoutPanel2.Controls.Add(this.btnRemove, 1, 2);
            this.tableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel2.Location = new System.Drawing.Point(3, 3);
            this.tableLayoutPanel2.Name = "tableLayoutPanel2";
            this.tableLayoutPanel2.RowCount = 4;
            this.tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel2.Size = new System.Drawing.Size(581, 322);
            this.tableLayoutPanel2.TabIndex = 0;
            // 
            // lwPaymentApprovers
            // 
            this.lwPaymentApprovers.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lwPaymentApprovers.HideSelection = false;
            this.lwPaymentApprovers.Location = new System.Drawing.Point(3, 16);
            this.lwPaymentApprovers.Name = "lwPaymentApprovers";
            this.tableLayoutPanel2.SetRowSpan(this.lwPaymentApprovers, 2);
            this.lwPaymentApprovers.ShowItemToolTips = true;
            this.lwPaymentApprovers.Size = new System.Drawing.Size(255, 276);
            this.lwPaymentApprovers.SmallImageList = this.imageList1;
            this.lwPaymentApprovers.TabIndex = 0;
            this.lwPaymentApprovers.UseCompatibleStateImageBehavior = false;
            this.lwPaymentApprovers.View = System.Windows.Forms.View.List;
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList1.Images.SetKeyName(0, "user.ico");
            // 
            // lwPaymentFlowUsers
            // 
            this.tableLayoutPanel2.SetColumnSpan(this.lwPaymentFlowUsers, 3);
            this.lwPaymentFlowUsers.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lwPaymentFlowUsers.HideSelection = false;
            this.lwPaymentFlowUsers.Location = new System.Drawing.Point(322, 16);
            this.lwPaymentFlowUsers.Name = "lwPaymentFlowUsers";
            this.tableLayoutPanel2.SetRowSpan(this.lwPaymentFlowUsers, 2);
            this.lwPaymentFlowUsers.ShowItemToolTips = true;
            this.lwPaymentFlowUsers.Size = new System.Drawing.Size(256, 276);
            this.lwPaymentFlowUsers.SmallImageList = this.imageList1;
            this.lwPaymentFlowUsers.TabIndex = 1;
            this.lwPaymentFlowUsers.UseCompatibleStateImageBehavior = false;
            this.lwPaymentFlowUsers.View = System.Windows.Forms.View.List;
            // 
            // lblPaymentApprovers
            // 
            this.lblPaymentApprovers.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.lblPaymentApprovers.AutoSize = true;
            this.lblPaymentApprovers.Location = new System.Drawing.Point(3, 0);
            this.lblPaymentApprovers.Name = "lblPaymentApprovers";
            this.lblPaymentApprovers.Size = new System.Drawing.Size(101, 13);
            this.lblPaymentApprovers.TabIndex = 4;
            this.lblPaymentApprovers.Text = "_paymentApprovers";
            this.lblPaymentApprovers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblPaymentFlow
            // 
            this.lblPaymentFlow.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.lblPaymentFlow.AutoSize = true;
            this.tableLayoutPanel2.SetColumnSpan(this.lblPaymentFlow, 3);
            this.lblPaymentFlow.Location = new System.Drawing.Point(322, 0);
            this.lblPaymentFlow.Name = "lblPaymentFlow";
            this.lblPaymentFlow.Size = new System.Drawing.Size(75, 13);
            this.lblPaymentFlow.TabIndex = 5;
            this.lblPaymentFlow.Text = "_paymentFlow";
            this.lblPaymentFlow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblPayAfter
            // 
            this.lblPayAfter.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.lblPayAfter.AutoSize = true;
            this.lblPayAfter.Location = new System.Drawing.Point(322, 302);
            this.lblPayAfter.Name = "lblPayAfter";
            this.lblPayAfter.Size = new System.Drawing.Size(52, 13);
            this.lblPayAfter.TabIndex = 7;
            this.lblPayAfter.Text = "_payAfter";
            this.lblPayAfter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblApprovements
            // 
            this.lblApprovements.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblApprovements.AutoSize = true;
            this.lblApprovements.Location = new System.Drawing.Point(438, 302);
            this.lblApprovements.Name = "lblApprovements";
            this.lblApprovements.Size = new System.Drawing.Size(80, 13);
            this.lblApprovements.TabIndex = 8;
            this.lblApprovements.Text = "_approvements";
            this.lblApprovements.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // nudNumberOfApprovers
            // 
            this.nudNumberOfApprovers.Dock = System.Windows.Forms.DockStyle.Fill;
            this.nudNumberOfApprovers.Location = new System.Drawing.Point(380, 298);
            this.nudNumberOfApprovers.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.nudNumberOfApprovers.Name = "nudNumberOfApprovers";
            this.nudNumberOfApprovers.Size = new System.Drawing.Size(52, 20);
            this.nudNumberOfApprovers.TabIndex = 2;
            this.nudNumberOfApprovers.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // btnAdd
            // 
            this.btnAdd.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.btnAdd.Image = global::SyveZa.BatchFlow4.Controls.Properties.Resources.NavForward;
            this.btnAdd.Location = new System.Drawing.Point(264, 128);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Size = new System.Drawing.Size(52, 23);
            this.btnAdd.TabIndex = 4;
            this.btnAdd.UseVisualStyleBackColor = true;
            this.btnAdd.Click += new System.EventHandler(this.BtnAdd_Click);
            // 
            // btnRemove
            // 
            this.btnRemove.Dock = System.Windows.Forms.DockStyle.Top;
            this.btnRemove.Image = global::SyveZa.BatchFlow4.Controls.Properties.Resources.NavBack;
            this.btnRemove.Location = new System.Drawing.Point(264, 157);
            this.btnRemove.Name = "btnRemove";
            this.btnRemove.Size = new System.Drawing.Size(52, 23);
            this.btnRemove.TabIndex = 5;
            this.btnRemove.UseVisualStyleBackColor = true;
            this.btnRemove.Click += new System.EventHandler(this.BtnRemove_Click);
            // 
            // tabNovemberFirstAccounts
            // 
            this.tabNovemberFirstAccounts.Controls.Add(this.tableLayoutPanel3);
            this.tabNovemberFirstAccounts.Location = new System.Drawing.Point(4, 22);
            this.tabNovemberFirstAccounts.Name = "tabNovemberFirstAccounts";
            this.tabNovemberFirstAccounts.Padding = new System.Windows.Forms.Padding(3);
            this.tabNovemberFirstAccounts.Size = new System.Drawing.Size(587, 328);
            this.tabNovemberFirstAccounts.TabIndex = 1;
            this.tabNovemberFirstAccounts.Text = "_tabNovemberFirstAccounts";
            this.tabNovemberFirstAccounts.UseVisualStyleBackColor = true;
            // 
            // tableLayoutPanel3
            // 
            this.tableLayoutPanel3.ColumnCount = 1;
            this.tableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel3.Controls.Add(this.grpFinanceAccounts, 0, 0);
            this.tableLayoutPanel3.Controls.Add(this.grpBankAccounts, 0, 2);
            this.tableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel3.Location = new System.Drawing.Point(3, 3);
            this.tableLayoutPanel3.Name = "tableLayoutPanel3";
            this.tableLayoutPanel3.RowCount = 3;
            this.tableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10F));
            this.tableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel3.Size = new System.Drawing.Size(581, 322);
            this.tableLayoutPanel3.TabIndex = 1;
            // 
            // grpFinanceAccounts
            // 
            this.grpFinanceAccounts.Controls.Add(this.tableLayoutPanel1);
            this.grpFinanceAccounts.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpFinanceAccounts.Location = new System.Drawing.Point(3, 3);
            this.grpFinanceAccounts.Name = "grpFinanceAccounts";
            this.grpFinanceAccounts.Size = new System.Drawing.Size(575, 200);
            this.grpFinanceAccounts.TabIndex = 0;
            this.grpFinanceAccounts.TabStop = false;
            this.grpFinanceAccounts.Text = "_financeAccounts";
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel1.Controls.Add(this.lblAccount, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.lblFeeAccount, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.cboAccount, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.cboFeeAccount, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.lblExchangeDifferenceAccount, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.cboExchangeDifferenceAccount, 1, 2);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(3, 16);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 4;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.Size = new System.Drawing.Size(569, 181);
            this.tableLayoutPanel1.TabIndex = 0;
            // 
            // lblAccount
            // 
            this.lblAccount.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblAccount.AutoSize = true;
            this.lblAccount.Location = new System.Drawing.Point(3, 7);
            this.lblAccount.Name = "lblAccount";
            this.lblAccount.Size = new System.Drawing.Size(52, 13);
            this.lblAccount.TabIndex = 0;
            this.lblAccount.Text = "_account";
            // 
            // lblFeeAccount
            // 
            this.lblFeeAccount.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblFeeAccount.AutoSize = true;
            this.lblFeeAccount.Location = new System.Drawing.Point(3, 35);
            this.lblFeeAccount.Name = "lblFeeAccount";
            this.lblFeeAccount.Size = new System.Drawing.Size(68, 13);
            this.lblFeeAccount.TabIndex = 1;
            this.lblFeeAccount.Text = "_feeAccount";
            // 
            // cboAccount
            // 
            this.cboAccount.Anchor = System.Windows.Forms.AnchorStyles.Left;
            appearance1.BackColor = System.Drawing.SystemColors.Window;
            appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption;
            this.cboAccount.DisplayLayout.Appearance = appearance1;
            this.cboAccount.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            this.cboAccount.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False;
            appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder;
            appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
            appearance2.BorderColor = System.Drawing.SystemColors.Window;
            this.cboAccount.DisplayLayout.GroupByBox.Appearance = appearance2;
            appearance3.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboAccount.DisplayLayout.GroupByBox.BandLabelAppearance = appearance3;
            this.cboAccount.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight;
            appearance4.BackColor2 = System.Drawing.SystemColors.Control;
            appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance4.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboAccount.DisplayLayout.GroupByBox.PromptAppearance = appearance4;
            this.cboAccount.DisplayLayout.MaxColScrollRegions = 1;
            this.cboAccount.DisplayLayout.MaxRowScrollRegions = 1;
            appearance5.BackColor = System.Drawing.SystemColors.Window;
            appearance5.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cboAccount.DisplayLayout.Override.ActiveCellAppearance = appearance5;
            appearance6.BackColor = System.Drawing.SystemColors.Highlight;
            appearance6.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.cboAccount.DisplayLayout.Override.ActiveRowAppearance = appearance6;
            this.cboAccount.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted;
            this.cboAccount.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted;
            appearance7.BackColor = System.Drawing.SystemColors.Window;
            this.cboAccount.DisplayLayout.Override.CardAreaAppearance = appearance7;
            appearance8.BorderColor = System.Drawing.Color.Silver;
            appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
            this.cboAccount.DisplayLayout.Override.CellAppearance = appearance8;
            this.cboAccount.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText;
            this.cboAccount.DisplayLayout.Override.CellPadding = 0;
            appearance9.BackColor = System.Drawing.SystemColors.Control;
            appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element;
            appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance9.BorderColor = System.Drawing.SystemColors.Window;
            this.cboAccount.DisplayLayout.Override.GroupByRowAppearance = appearance9;
            appearance10.TextHAlignAsString = "Left";
            this.cboAccount.DisplayLayout.Override.HeaderAppearance = appearance10;
            this.cboAccount.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti;
            this.cboAccount.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand;
            appearance11.BackColor = System.Drawing.SystemColors.Window;
            appearance11.BorderColor = System.Drawing.Color.Silver;
            this.cboAccount.DisplayLayout.Override.RowAppearance = appearance11;
            this.cboAccount.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
            appearance12.BackColor = System.Drawing.SystemColors.ControlLight;
            this.cboAccount.DisplayLayout.Override.TemplateAddRowAppearance = appearance12;
            this.cboAccount.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill;
            this.cboAccount.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate;
            this.cboAccount.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy;
            this.cboAccount.Location = new System.Drawing.Point(163, 3);
            this.cboAccount.Name = "cboAccount";
            this.cboAccount.Size = new System.Drawing.Size(150, 22);
            this.cboAccount.TabIndex = 0;
            // 
            // cboFeeAccount
            // 
            this.cboFeeAccount.Anchor = System.Windows.Forms.AnchorStyles.Left;
            appearance13.BackColor = System.Drawing.SystemColors.Window;
            appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption;
            this.cboFeeAccount.DisplayLayout.Appearance = appearance13;
            this.cboFeeAccount.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            this.cboFeeAccount.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False;
            appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder;
            appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
            appearance14.BorderColor = System.Drawing.SystemColors.Window;
            this.cboFeeAccount.DisplayLayout.GroupByBox.Appearance = appearance14;
            appearance15.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboFeeAccount.DisplayLayout.GroupByBox.BandLabelAppearance = appearance15;
            this.cboFeeAccount.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight;
            appearance16.BackColor2 = System.Drawing.SystemColors.Control;
            appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance16.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboFeeAccount.DisplayLayout.GroupByBox.PromptAppearance = appearance16;
            this.cboFeeAccount.DisplayLayout.MaxColScrollRegions = 1;
            this.cboFeeAccount.DisplayLayout.MaxRowScrollRegions = 1;
            appearance17.BackColor = System.Drawing.SystemColors.Window;
            appearance17.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cboFeeAccount.DisplayLayout.Override.ActiveCellAppearance = appearance17;
            appearance18.BackColor = System.Drawing.SystemColors.Highlight;
            appearance18.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.cboFeeAccount.DisplayLayout.Override.ActiveRowAppearance = appearance18;
            this.cboFeeAccount.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted;
            this.cboFeeAccount.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted;
            appearance19.BackColor = System.Drawing.SystemColors.Window;
            this.cboFeeAccount.DisplayLayout.Override.CardAreaAppearance = appearance19;
            appearance20.BorderColor = System.Drawing.Color.Silver;
            appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
            this.cboFeeAccount.DisplayLayout.Override.CellAppearance = appearance20;
            this.cboFeeAccount.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText;
            this.cboFeeAccount.DisplayLayout.Override.CellPadding = 0;
            appearance21.BackColor = System.Drawing.SystemColors.Control;
            appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element;
            appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance21.BorderColor = System.Drawing.SystemColors.Window;
            this.cboFeeAccount.DisplayLayout.Override.GroupByRowAppearance = appearance21;
            appearance22.TextHAlignAsString = "Left";
            this.cboFeeAccount.DisplayLayout.Override.HeaderAppearance = appearance22;
            this.cboFeeAccount.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti;
            this.cboFeeAccount.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand;
            appearance23.BackColor = System.Drawing.SystemColors.Window;
            appearance23.BorderColor = System.Drawing.Color.Silver;
            this.cboFeeAccount.DisplayLayout.Override.RowAppearance = appearance23;
            this.cboFeeAccount.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
            appearance24.BackColor = System.Drawing.SystemColors.ControlLight;
            this.cboFeeAccount.DisplayLayout.Override.TemplateAddRowAppearance = appearance24;
            this.cboFeeAccount.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill;
            this.cboFeeAccount.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate;
            this.cboFeeAccount.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy;
            this.cboFeeAccount.Location = new System.Drawing.Point(163, 31);
            this.cboFeeAccount.Name = "cboFeeAccount";
            this.cboFeeAccount.Size = new System.Drawing.Size(150, 22);
            this.cboFeeAccount.TabIndex = 1;
            // 
            // lblExchangeDifferenceAccount
            // 
            this.lblExchangeDifferenceAccount.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblExchangeDifferenceAccount.AutoSize = true;
            this.lblExchangeDifferenceAccount.Location = new System.Drawing.Point(3, 63);
            this.lblExchangeDifferenceAccount.Name = "lblExchangeDifferenceAccount";
            this.lblExchangeDifferenceAccount.Size = new System.Drawing.Size(149, 13);
            this.lblExchangeDifferenceAccount.TabIndex = 4;
            this.lblExchangeDifferenceAccount.Text = "_exchangeDifferenceAccount";
            // 
            // cboExchangeDifferenceAccount
            // 
            appearance25.BackColor = System.Drawing.SystemColors.Window;
            appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption;
            this.cboExchangeDifferenceAccount.DisplayLayout.Appearance = appearance25;
            this.cboExchangeDifferenceAccount.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            this.cboExchangeDifferenceAccount.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False;
            appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder;
            appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical;
            appearance26.BorderColor = System.Drawing.SystemColors.Window;
            this.cboExchangeDifferenceAccount.DisplayLayout.GroupByBox.Appearance = appearance26;
            appearance27.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboExchangeDifferenceAccount.DisplayLayout.GroupByBox.BandLabelAppearance = appearance27;
            this.cboExchangeDifferenceAccount.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight;
            appearance28.BackColor2 = System.Drawing.SystemColors.Control;
            appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance28.ForeColor = System.Drawing.SystemColors.GrayText;
            this.cboExchangeDifferenceAccount.DisplayLayout.GroupByBox.PromptAppearance = appearance28;
            this.cboExchangeDifferenceAccount.DisplayLayout.MaxColScrollRegions = 1;
            this.cboExchangeDifferenceAccount.DisplayLayout.MaxRowScrollRegions = 1;
            appearance29.BackColor = System.Drawing.SystemColors.Window;
            appearance29.ForeColor = System.Drawing.SystemColors.ControlText;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.ActiveCellAppearance = appearance29;
            appearance30.BackColor = System.Drawing.SystemColors.Highlight;
            appearance30.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.ActiveRowAppearance = appearance30;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted;
            appearance31.BackColor = System.Drawing.SystemColors.Window;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.CardAreaAppearance = appearance31;
            appearance32.BorderColor = System.Drawing.Color.Silver;
            appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.CellAppearance = appearance32;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.CellPadding = 0;
            appearance33.BackColor = System.Drawing.SystemColors.Control;
            appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark;
            appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element;
            appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal;
            appearance33.BorderColor = System.Drawing.SystemColors.Window;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.GroupByRowAppearance = appearance33;
            appearance34.TextHAlignAsString = "Left";
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.HeaderAppearance = appearance34;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand;
            appearance35.BackColor = System.Drawing.SystemColors.Window;
            appearance35.BorderColor = System.Drawing.Color.Silver;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.RowAppearance = appearance35;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
            appearance36.BackColor = System.Drawing.SystemColors.ControlLight;
            this.cboExchangeDifferenceAccount.DisplayLayout.Override.TemplateAddRowAppearance = appearance36;
            this.cboExchangeDifferenceAccount.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill;
            this.cboExchangeDifferenceAccount.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate;
            this.cboExchangeDifferenceAccount.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy;
            this.cboExchangeDifferenceAccount.Location = new System.Drawing.Point(163, 59);
            this.cboExchangeDifferenceAccount.Name = "cboExchangeDifferenceAccount";
            this.cboExchangeDifferenceAccount.Size = new System.Drawing.Size(150, 22);
            this.cboExchangeDifferenceAccount.TabIndex = 2;
            // 
            // grpBankAccounts
            // 
            this.grpBankAccounts.Controls.Add(this.tableLayoutPanel4);
            this.grpBankAccounts.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpBankAccounts.Location = new System.Drawing.Point(3, 219);
            this.grpBankAccounts.Name = "grpBankAccounts";
            this.grpBankAccounts.Size = new System.Drawing.Size(575, 100);
            this.grpBankAccounts.TabIndex = 1;
            this.grpBankAccounts.TabStop = false;
            this.grpBankAccounts.Text = "_bankAccounts";
            // 
            // tableLayoutPanel4
            // 
            this.tableLayoutPanel4.ColumnCount = 2;
            this.tableLayoutPanel4.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160F));
            this.tableLayoutPanel4.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel4.Controls.Add(this.lblSenderBankAccount, 0, 0);
            this.tableLayoutPanel4.Controls.Add(this.txtSenderBankAccount, 1, 0);
            this.tableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel4.Location = new System.Drawing.Point(3, 16);
            this.tableLayoutPanel4.Name = "tableLayoutPanel4";
            this.tableLayoutPanel4.RowCount = 2;
            this.tableLayoutPanel4.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel4.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel4.Size = new System.Drawing.Size(569, 81);
            this.tableLayoutPanel4.TabIndex = 0;
            // 
            // lblSenderBankAccount
            // 
            this.lblSenderBankAccount.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblSenderBankAccount.AutoSize = true;
            this.lblSenderBankAccount.Location = new System.Drawing.Point(3, 6);
            this.lblSenderBankAccount.Name = "lblSenderBankAccount";
            this.lblSenderBankAccount.Size = new System.Drawing.Size(110, 13);
            this.lblSenderBankAccount.TabIndex = 0;
            this.lblSenderBankAccount.Text = "_senderBankAccount";
            // 
            // txtSenderBankAccount
            // 
            this.txtSenderBankAccount.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals;
            this.txtSenderBankAccount.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.String;
            this.txtSenderBankAccount.InputMask = "nnnnnnnnnnnnnnnnnnnnnnnnnn";
            this.txtSenderBankAccount.Location = new System.Drawing.Point(163, 3);
            this.txtSenderBankAccount.Name = "txtSenderBankAccount";
            this.txtSenderBankAccount.Size = new System.Drawing.Size(150, 20);
            this.txtSenderBankAccount.TabIndex = 1;
            // 
            // tabAdminLog
            // 
            this.tabAdminLog.Controls.Add(this.ctrlAdminLog);
            this.tabAdminLog.Location = new System.Drawing.Point(4, 22);
            this.tabAdminLog.Name = "tabAdminLog";
            this.tabAdminLog.Padding = new System.Windows.Forms.Padding(3);
            this.tabAdminLog.Size = new System.Drawing.Size(587, 328);
            this.tabAdminLog.TabIndex = 2;
            this.tabAdminLog.Text = "_tabAdminLog";
            this.tabAdminLog.UseVisualStyleBackColor = true;
            // 
            // ctrlAdminLog
            // 
            this.ctrlAdminLog.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ctrlAdminLog.Location = new System.Drawing.Point(3, 3);
            this.ctrlAdminLog.Name = "ctrlAdminLog";
            this.ctrlAdminLog.Size = new System.Drawing.Size(581, 322);
            this.ctrlAdminLog.TabIndex = 0;
            // 
            // ctrlNovemberFirstAdministration
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.tabNovemberFirstAdministration);
            this.Name = "ctrlNovemberFirstAdministration";
            this.Size = new System.Drawing.Size(595, 354);
            this.tabNovemberFirstAdministration.ResumeLayout(false);
            this.tabPaymentFlow.ResumeLayout(false);
            this.tableLayoutPanel2.ResumeLayout(false);
            this.tableLayoutPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudNumberOfApprovers)).EndInit();
            this.tabNovemberFirstAccounts.ResumeLayout(false);
            this.tableLayoutPanel3.ResumeLayout(false);
            this.grpFinanceAccounts.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboAccount)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboFeeAccount)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboExchangeDifferenceAccount)).EndInit();
            this.grpBankAccounts.ResumeLayout(false);
            this.tableLayoutPanel4.ResumeLayout(false);
            this.tableLayoutPanel4.PerformLayout();
            this.tabAdminLog.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TabControl tabNovemberFirstAdministration;
        private System.Windows.Forms.TabPage tabPaymentFlow;
        private System.Windows.Forms.TabPage tabNovemberFirstAccounts;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.Label lblAccount;
        private System.Windows.Forms.Label lblFeeAccount;
        private Infragistics.Win.UltraWinGrid.UltraCombo cboAccount;
        private Infragistics.Win.UltraWinGrid.UltraCombo cboFeeAccount;
        private System.Windows.Forms.Label lblExchangeDifferenceAccount;
        private Infragistics.Win.UltraWinGrid.UltraCombo cboExchangeDifferenceAccount;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel2;
        private System.Windows.Forms.ListView lwPaymentApprovers;
        private System.Windows.Forms.ListView lwPaymentFlowUsers;
        private System.Windows.Forms.Label lblPaymentApprovers;
        private System.Windows.Forms.Label lblPaymentFlow;
        private System.Windows.Forms.Label lblPayAfter;
        private System.Windows.Forms.Label lblApprovements;
        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.NumericUpDown nudNumberOfApprovers;
        private System.Windows.Forms.Button btnAdd;
        private System.Windows.Forms.Button btnRemove;
        private System.Windows.Forms.TabPage tabAdminLog;
        private AdminLog.Controls.ctrlAdminLog ctrlAdminLog;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel3;
        private System.Windows.Forms.GroupBox grpFinanceAccounts;
        private System.Windows.Forms.GroupBox grpBankAccounts;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel4;
        private System.Windows.Forms.Label lblSenderBankAccount;
        private Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit txtSenderBankAccount;
    }
}
