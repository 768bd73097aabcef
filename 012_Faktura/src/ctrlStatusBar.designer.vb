<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlStatusBar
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
    Me.components = New System.ComponentModel.Container()
    Me.sBar = New System.Windows.Forms.StatusStrip()
    Me.ContextMenuStrip_Main = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.ToolStripMenuItem_Performance = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem_ResetPerformance = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem_WriteLog = New System.Windows.Forms.ToolStripMenuItem()
    Me.lblCustomerName = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lblDatabase = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lblusername = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lblMenu = New System.Windows.Forms.ToolStripStatusLabel()
    Me.ToolStripStatusLabel_Performance = New System.Windows.Forms.ToolStripStatusLabel()
    Me.showFromDate = New System.Windows.Forms.ToolStripStatusLabel()
    Me.Timer = New System.Windows.Forms.Timer(Me.components)
    Me.sBar.SuspendLayout()
    Me.ContextMenuStrip_Main.SuspendLayout()
    Me.SuspendLayout()
    '
    'sBar
    '
    Me.sBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(124, Byte), Integer))
    Me.sBar.ContextMenuStrip = Me.ContextMenuStrip_Main
    Me.sBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblCustomerName, Me.lblDatabase, Me.lblusername, Me.lblMenu, Me.ToolStripStatusLabel_Performance, Me.showFromDate})
    Me.sBar.Location = New System.Drawing.Point(0, 92)
    Me.sBar.Name = "sBar"
    Me.sBar.Size = New System.Drawing.Size(690, 22)
    Me.sBar.TabIndex = 0
    Me.sBar.Text = "StatusStrip1"
    '
    'ContextMenuStrip_Main
    '
    Me.ContextMenuStrip_Main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Performance, Me.ToolStripMenuItem_ResetPerformance, Me.ToolStripMenuItem_WriteLog})
    Me.ContextMenuStrip_Main.Name = "ContextMenuStrip"
    Me.ContextMenuStrip_Main.ShowCheckMargin = True
    Me.ContextMenuStrip_Main.ShowImageMargin = False
    Me.ContextMenuStrip_Main.Size = New System.Drawing.Size(171, 70)
    '
    'ToolStripMenuItem_Performance
    '
    Me.ToolStripMenuItem_Performance.CheckOnClick = True
    Me.ToolStripMenuItem_Performance.Name = "ToolStripMenuItem_Performance"
    Me.ToolStripMenuItem_Performance.Size = New System.Drawing.Size(170, 22)
    Me.ToolStripMenuItem_Performance.Text = "SHOW_STATISTICS"
    '
    'ToolStripMenuItem_ResetPerformance
    '
    Me.ToolStripMenuItem_ResetPerformance.Name = "ToolStripMenuItem_ResetPerformance"
    Me.ToolStripMenuItem_ResetPerformance.Size = New System.Drawing.Size(170, 22)
    Me.ToolStripMenuItem_ResetPerformance.Text = "RESET_STATISTICS"
    '
    'ToolStripMenuItem_WriteLog
    '
    Me.ToolStripMenuItem_WriteLog.Name = "ToolStripMenuItem_WriteLog"
    Me.ToolStripMenuItem_WriteLog.Size = New System.Drawing.Size(170, 22)
    Me.ToolStripMenuItem_WriteLog.Text = "WRITE_LOG"
    '
    'lblCustomerName
    '
    Me.lblCustomerName.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    Me.lblCustomerName.ForeColor = System.Drawing.Color.White
    Me.lblCustomerName.Name = "lblCustomerName"
    Me.lblCustomerName.Size = New System.Drawing.Size(4, 17)
    '
    'lblDatabase
    '
    Me.lblDatabase.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    Me.lblDatabase.ForeColor = System.Drawing.Color.White
    Me.lblDatabase.Name = "lblDatabase"
    Me.lblDatabase.Size = New System.Drawing.Size(4, 17)
    '
    'lblusername
    '
    Me.lblusername.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    Me.lblusername.ForeColor = System.Drawing.Color.White
    Me.lblusername.Name = "lblusername"
    Me.lblusername.Size = New System.Drawing.Size(4, 17)
    '
    'lblMenu
    '
    Me.lblMenu.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    Me.lblMenu.ForeColor = System.Drawing.Color.White
    Me.lblMenu.Name = "lblMenu"
    Me.lblMenu.Size = New System.Drawing.Size(4, 17)
    '
    'ToolStripStatusLabel_Performance
    '
    Me.ToolStripStatusLabel_Performance.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    Me.ToolStripStatusLabel_Performance.ForeColor = System.Drawing.Color.White
    Me.ToolStripStatusLabel_Performance.Name = "ToolStripStatusLabel_Performance"
    Me.ToolStripStatusLabel_Performance.Size = New System.Drawing.Size(314, 17)
    Me.ToolStripStatusLabel_Performance.Spring = True
    Me.ToolStripStatusLabel_Performance.Visible = False
    '
    'showFromDate
    '
    Me.showFromDate.AccessibleName = "showFromDate"
    Me.showFromDate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.showFromDate.ForeColor = System.Drawing.Color.White
    Me.showFromDate.Name = "showFromDate"
    Me.showFromDate.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.showFromDate.Size = New System.Drawing.Size(314, 17)
    Me.showFromDate.Spring = True
    Me.showFromDate.Text = "ToolStripStatusLabel1"
    Me.showFromDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.showFromDate.Visible = False
    '
    'Timer
    '
    '
    'ctrlStatusBar
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.Controls.Add(Me.sBar)
    Me.Name = "ctrlStatusBar"
    Me.Size = New System.Drawing.Size(690, 114)
    Me.sBar.ResumeLayout(False)
    Me.sBar.PerformLayout()
    Me.ContextMenuStrip_Main.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents sBar As System.Windows.Forms.StatusStrip
  Friend WithEvents lblDatabase As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents lblusername As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents lblMenu As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents lblCustomerName As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents ToolStripStatusLabel_Performance As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents Timer As System.Windows.Forms.Timer
  Friend WithEvents ContextMenuStrip_Main As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents ToolStripMenuItem_Performance As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem_ResetPerformance As System.Windows.Forms.ToolStripMenuItem
  Private WithEvents ToolStripMenuItem_WriteLog As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents showFromDate As System.Windows.Forms.ToolStripStatusLabel
End Class
