<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotes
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
        Me.ctnotes = New Syveza.BFOnline.Controls.ctrlNotes()
        Me.SuspendLayout()
        '
        'ctnotes
        '
        Me.ctnotes.AllowNewNotes = True
        Me.ctnotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctnotes.Location = New System.Drawing.Point(0, 0)
        Me.ctnotes.Name = "ctnotes"
        Me.ctnotes.Padding = New System.Windows.Forms.Padding(3)
        Me.ctnotes.Regarding = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.ctnotes.Size = New System.Drawing.Size(574, 228)
        Me.ctnotes.TabIndex = 0
        Me.ctnotes.ViewStyle = Syveza.BFOnline.Controls.ctrlNotes.NoteViewStyle.Normal
        '
        'frmNotes
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(574, 228)
        Me.Controls.Add(Me.ctnotes)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmNotes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmNotes"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctnotes As ctrlNotes
End Class
