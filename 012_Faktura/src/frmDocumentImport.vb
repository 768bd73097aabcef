' Wraps the DocImport control as a dialog. Initialize hands the control the file list and sets a
' translated title. The control's OK and cancel events set the matching dialog result and close
' the form. The caller then reads the chosen files and the delete-after-import flag from the
' control.
Imports Syveza.SharedSession

Public Class frmDocumentImport
    Private _Files() As String

    Private Sub DocImport_onCancel() Handles DocImport.onCancel
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub DocImport_onClose() Handles DocImport.onOk
        _Files = DocImport.Files
        ' Setting OK before Close lets a ShowDialog caller tell an accepted import from a
        ' cancelled one.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Public ReadOnly Property Files() As String()
        Get
            Return DocImport.Files
        End Get
    End Property

    Public ReadOnly Property DeleteFilesAfterImport() As Boolean
        Get
            Return DocImport.DeleteFilesAfterImport
        End Get
    End Property

    Public Sub Initialize(ByVal Files() As String)
        DocImport.Initialize(Files)
        Me.Text = Session.Translate.GetText("FILES")
    End Sub

    Private Sub frmDocumentImport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub DocImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocImport.Load

    End Sub
End Class
