<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalUsersGlobalCalendar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CtrlGlobalUserGlobalCalendar1 = New Syveza.BFOnline.Controls.ctrlGlobalUserGlobalCalendar()
        Me.SuspendLayout()
        '
        'CtrlGlobalUserGlobalCalendar1
        '
        Me.CtrlGlobalUserGlobalCalendar1.BackColor = System.Drawing.Color.White
        Me.CtrlGlobalUserGlobalCalendar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlGlobalUserGlobalCalendar1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlGlobalUserGlobalCalendar1.Name = "CtrlGlobalUserGlobalCalendar1"
        Me.CtrlGlobalUserGlobalCalendar1.Size = New System.Drawing.Size(775, 382)
        Me.CtrlGlobalUserGlobalCalendar1.TabIndex = 0
        '
        'frmGlobalUsersGlobalCalendar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(775, 382)
        Me.Controls.Add(Me.CtrlGlobalUserGlobalCalendar1)
        Me.Name = "frmGlobalUsersGlobalCalendar"
        Me.Text = "frmGlobalUsersGlobalCalendar"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtrlGlobalUserGlobalCalendar1 As Syveza.BFOnline.Controls.ctrlGlobalUserGlobalCalendar
End Class
