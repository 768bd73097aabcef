<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctrlSearchFields
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CtxFields = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BtnSortCols = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinePanel = New System.Windows.Forms.Panel()
        Me.ctPanel = New System.Windows.Forms.Panel()
        Me.CtxFields.SuspendLayout()
        Me.SuspendLayout()
        '
        'CtxFields
        '
        Me.CtxFields.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnSortCols})
        Me.CtxFields.Name = "CtxFields"
        Me.CtxFields.Size = New System.Drawing.Size(163, 26)
        '
        'BtnSortCols
        '
        Me.BtnSortCols.Image = My.Resources.Resources.SortUpHS
        Me.BtnSortCols.Name = "BtnSortCols"
        Me.BtnSortCols.Size = New System.Drawing.Size(162, 22)
        Me.BtnSortCols.Text = "__OrderColumns"
        '
        'LinePanel
        '
        Me.LinePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LinePanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LinePanel.Location = New System.Drawing.Point(0, 282)
        Me.LinePanel.Name = "LinePanel"
        Me.LinePanel.Size = New System.Drawing.Size(610, 1)
        Me.LinePanel.TabIndex = 4
        Me.LinePanel.Visible = False
        '
        'ctPanel
        '
        Me.ctPanel.AutoScroll = True
        Me.ctPanel.AutoSize = True
        Me.ctPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ctPanel.ContextMenuStrip = Me.CtxFields
        Me.ctPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctPanel.Location = New System.Drawing.Point(0, 0)
        Me.ctPanel.Name = "ctPanel"
        Me.ctPanel.Size = New System.Drawing.Size(610, 282)
        Me.ctPanel.TabIndex = 1
        Me.ctPanel.Visible = False
        '
        'ctrlSearchFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.ctPanel)
        Me.Controls.Add(Me.LinePanel)
        Me.Name = "ctrlSearchFields"
        Me.Size = New System.Drawing.Size(610, 283)
        Me.CtxFields.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CtxFields As ContextMenuStrip
    Friend WithEvents BtnSortCols As ToolStripMenuItem
    Friend WithEvents LinePanel As Windows.Forms.Panel
    Friend WithEvents ctPanel As Windows.Forms.Panel

End Class
