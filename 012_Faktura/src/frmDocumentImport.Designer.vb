<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentImport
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
        Me.DocImport = New Faktura.ctrlDocumentImport()
        Me.SuspendLayout()
        '
        'DocImport
        '
        Me.DocImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocImport.Location = New System.Drawing.Point(0, 0)
        Me.DocImport.Name = "DocImport"
        Me.DocImport.Size = New System.Drawing.Size(685, 316)
        Me.DocImport.TabIndex = 0
        '
        'frmDocumentImport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(685, 316)
        Me.Controls.Add(Me.DocImport)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmDocumentImport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDocumentImport"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DocImport As ctrlDocumentImport
End Class
