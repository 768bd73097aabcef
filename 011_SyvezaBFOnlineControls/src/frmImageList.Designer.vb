<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmImageList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ctImageList = New Syveza.BFOnline.Controls.ctrlImageList()
        Me.SuspendLayout()
        '
        'ctImageList
        '
        Me.ctImageList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctImageList.Location = New System.Drawing.Point(0, 0)
        Me.ctImageList.Name = "ctImageList"
        Me.ctImageList.Size = New System.Drawing.Size(658, 317)
        Me.ctImageList.TabIndex = 0
        '
        'frmImageList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(658, 317)
        Me.Controls.Add(Me.ctImageList)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmImageList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmImageList"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctImageList As ctrlImageList
End Class
