<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotesBig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotesBig))
        Me.ctNote = New Syveza.BFOnline.Controls.ctrlNotesBig()
        Me.SuspendLayout()
        '
        'ctNote
        '
        Me.ctNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctNote.Location = New System.Drawing.Point(0, 0)
        Me.ctNote.Name = "ctNote"
        Me.ctNote.Size = New System.Drawing.Size(458, 250)
        Me.ctNote.TabIndex = 0
        '
        'frmNotesBig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(458, 250)
        Me.Controls.Add(Me.ctNote)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmNotesBig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmNotesBig"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctNote As ctrlNotesBig
End Class
