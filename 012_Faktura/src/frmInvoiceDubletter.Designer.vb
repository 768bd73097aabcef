<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceDubletter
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
        Me.ctDub = New Faktura.ctrlInvoiceDubletter()
        Me.SuspendLayout()
        '
        'ctDub
        '
        Me.ctDub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctDub.Location = New System.Drawing.Point(0, 0)
        Me.ctDub.Name = "ctDub"
        Me.ctDub.Size = New System.Drawing.Size(986, 487)
        Me.ctDub.TabIndex = 0
        '
        'frmInvoiceDubletter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(986, 487)
        Me.Controls.Add(Me.ctDub)
        Me.KeyPreview = True
        Me.Name = "frmInvoiceDubletter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmInvoiceDubletter"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctDub As Faktura.ctrlInvoiceDubletter
End Class
