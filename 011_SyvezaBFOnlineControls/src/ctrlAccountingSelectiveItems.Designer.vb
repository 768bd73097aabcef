<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlAccountingSelectiveItems
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlAccountingSelectiveItems))
        Me.lw = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAlll = New System.Windows.Forms.ToolStripButton()
        Me.btnRemove = New System.Windows.Forms.ToolStripButton()
        Me.ClearButton = New System.Windows.Forms.ToolStripButton()
        Me.SearchButton = New System.Windows.Forms.ToolStripButton()
        Me.SearchTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.btnAllSelected = New System.Windows.Forms.ToolStripButton()
        CType(Me.lw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lw
        '
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.Color.Transparent
        Me.lw.DisplayLayout.Appearance = Appearance61
        Me.lw.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.lw.DisplayLayout.MaxColScrollRegions = 1
        Me.lw.DisplayLayout.MaxRowScrollRegions = 1
        Appearance62.BackColor = System.Drawing.SystemColors.Highlight
        Appearance62.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lw.DisplayLayout.Override.ActiveCellAppearance = Appearance62
        Me.lw.DisplayLayout.Override.ActiveRowAppearance = Appearance62
        Me.lw.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.lw.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.lw.DisplayLayout.Override.SelectedCellAppearance = Appearance62
        Me.lw.DisplayLayout.Override.SelectedRowAppearance = Appearance62
        Me.lw.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.lw.DisplayLayout.Override.TipStyleScroll = Infragistics.Win.UltraWinGrid.TipStyle.Hide
        Me.lw.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.lw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lw.Location = New System.Drawing.Point(0, 25)
        Me.lw.Name = "lw"
        Me.lw.Size = New System.Drawing.Size(694, 245)
        Me.lw.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAlll, Me.btnRemove, Me.ClearButton, Me.SearchButton, Me.SearchTextBox, Me.btnAllSelected})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(694, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAlll
        '
        Me.btnAlll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnAlll.Image = CType(resources.GetObject("btnAlll.Image"), System.Drawing.Image)
        Me.btnAlll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAlll.Name = "btnAlll"
        Me.btnAlll.Size = New System.Drawing.Size(57, 22)
        Me.btnAlll.Text = "Select all"
        '
        'btnRemove
        '
        Me.btnRemove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnRemove.Image = CType(resources.GetObject("btnRemove.Image"), System.Drawing.Image)
        Me.btnRemove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(69, 22)
        Me.btnRemove.Text = "Remove all"
        Me.btnRemove.Visible = False
        '
        'ClearButton
        '
        Me.ClearButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ClearButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ClearButton.Image = CType(resources.GetObject("ClearButton.Image"), System.Drawing.Image)
        Me.ClearButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(41, 22)
        Me.ClearButton.Text = "_clear"
        '
        'SearchButton
        '
        Me.SearchButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.SearchButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SearchButton.Image = CType(resources.GetObject("SearchButton.Image"), System.Drawing.Image)
        Me.SearchButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Size = New System.Drawing.Size(50, 22)
        Me.SearchButton.Text = "_search"
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.SearchTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SearchTextBox.Name = "SearchTextBox"
        Me.SearchTextBox.Size = New System.Drawing.Size(200, 25)
        '
        'btnAllSelected
        '
        Me.btnAllSelected.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnAllSelected.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAllSelected.Name = "btnAllSelected"
        Me.btnAllSelected.Size = New System.Drawing.Size(57, 22)
        Me.btnAllSelected.Text = "Select all"
        '
        'ctrlAccountingSelectiveItems
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lw)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ctrlAccountingSelectiveItems"
        Me.Size = New System.Drawing.Size(694, 270)
        CType(Me.lw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lw As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAlll As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRemove As System.Windows.Forms.ToolStripButton
    Friend WithEvents SearchButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ClearButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SearchTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents btnAllSelected As ToolStripButton
End Class
