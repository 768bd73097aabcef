<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlFlowChooser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlFlowChooser))
        Me.Mytab = New System.Windows.Forms.TabControl()
        Me.tabStd = New System.Windows.Forms.TabPage()
        Me.FlowAll = New Faktura.ctrlFlowSelector_DG()
        Me.TabHistory = New System.Windows.Forms.TabPage()
        Me.FlowHistory = New Faktura.ctrlFlowSelector_DG()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Mytab.SuspendLayout()
        Me.tabStd.SuspendLayout()
        Me.TabHistory.SuspendLayout()
        Me.SuspendLayout()
        '
        'Mytab
        '
        Me.Mytab.Controls.Add(Me.tabStd)
        Me.Mytab.Controls.Add(Me.TabHistory)
        Me.Mytab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Mytab.Location = New System.Drawing.Point(0, 0)
        Me.Mytab.Name = "Mytab"
        Me.Mytab.SelectedIndex = 0
        Me.Mytab.Size = New System.Drawing.Size(531, 419)
        Me.Mytab.TabIndex = 0
        '
        'tabStd
        '
        Me.tabStd.Controls.Add(Me.FlowAll)
        Me.tabStd.Location = New System.Drawing.Point(4, 22)
        Me.tabStd.Name = "tabStd"
        Me.tabStd.Padding = New System.Windows.Forms.Padding(3)
        Me.tabStd.Size = New System.Drawing.Size(523, 393)
        Me.tabStd.TabIndex = 0
        Me.tabStd.Text = "Standard"
        Me.tabStd.UseVisualStyleBackColor = True
        '
        'FlowAll
        '
        Me.FlowAll.AutoSize = True
        Me.FlowAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowAll.Location = New System.Drawing.Point(3, 3)
        Me.FlowAll.Name = "FlowAll"
        Me.FlowAll.Size = New System.Drawing.Size(517, 387)
        Me.FlowAll.TabIndex = 0
        '
        'TabHistory
        '
        Me.TabHistory.Controls.Add(Me.FlowHistory)
        Me.TabHistory.Location = New System.Drawing.Point(4, 22)
        Me.TabHistory.Name = "TabHistory"
        Me.TabHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.TabHistory.Size = New System.Drawing.Size(548, 386)
        Me.TabHistory.TabIndex = 1
        Me.TabHistory.Text = "Historiske"
        Me.TabHistory.UseVisualStyleBackColor = True
        '
        'FlowHistory
        '
        Me.FlowHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowHistory.Location = New System.Drawing.Point(3, 3)
        Me.FlowHistory.Name = "FlowHistory"
        Me.FlowHistory.Size = New System.Drawing.Size(542, 380)
        Me.FlowHistory.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "NavForward.png")
        '
        'ctrlFlowChooser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.Controls.Add(Me.Mytab)
        Me.Name = "ctrlFlowChooser"
        Me.Size = New System.Drawing.Size(531, 419)
        Me.Mytab.ResumeLayout(False)
        Me.tabStd.ResumeLayout(False)
        Me.tabStd.PerformLayout()
        Me.TabHistory.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Mytab As System.Windows.Forms.TabControl
    Friend WithEvents tabStd As System.Windows.Forms.TabPage
    Friend WithEvents TabHistory As System.Windows.Forms.TabPage
    Friend WithEvents FlowHistory As Faktura.ctrlFlowSelector_DG
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents FlowAll As Faktura.ctrlFlowSelector_DG

End Class
