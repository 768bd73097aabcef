<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.Props = New Syveza.BFOnline.Controls.ctrlDocumentProperties()
        Me.SuspendLayout()
        '
        'Props
        '
        Me.Props.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Props.Location = New System.Drawing.Point(0, 0)
        Me.Props.Name = "Props"
        Me.Props.Size = New System.Drawing.Size(450, 266)
        Me.Props.TabIndex = 0
        '
        'frmFileProperties
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(450, 266)
        Me.Controls.Add(Me.Props)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmFileProperties"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmFileProperties"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Props As ctrlDocumentProperties
End Class
