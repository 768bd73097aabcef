' Lists creditors through the Creds control, either for browsing or, in search mode, as a picker
' that returns SelectedCreditor with DialogResult OK. Keys drive the form: Escape cancels, Ctrl+N
' or Insert adds, F2 edits the selection and F1 opens help. Closing by Escape or by a selection
' clears the session's creditor cache afterwards.
Imports SyveZa.BatchFlow4.Controls

Public Class frmCreditors
    Public SelectedCreditor As Entities.Creditor = Nothing

    Private Sub frmCreditors_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            SharedSession.Session.Creditors.ClearCache()
        End If
        If e.KeyCode = Keys.N And e.Control Then AddCreditor()
        If e.KeyCode = Keys.Insert Then AddCreditor()
        If e.KeyCode = Keys.F2 Then Creds.EditSelected()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub AddCreditor()
        ' Without write permission on CREDITORS, adding is skipped silently.
        If Not CType(SharedSession.Session.AccessControl.Permissions.GetPermission("CREDITORS"), Syveza.Entities.AccessProfile).Write Then Exit Sub

        Dim c As New Syveza.Entities.Creditor(SharedSession.Session)
        Using f As New frmCreditor
            f.Initialize(c)
            f.ShowDialog()
        End Using
        ' Reloads the list with an empty search after the dialog, whether or not the new creditor
        ' was saved.
        Creds.Initialize("")
    End Sub

    Public Sub Initialize(SearchMode As Boolean, SearchString As String, Optional deprecated As Boolean = False)
        Me.Text = SharedSession.Session.Translate.GetText("CREDITORS")
        lblShk.Text = SharedSession.Session.Translate.GetText("SHK_ADD_EDIT")
        Creds.Searchmode = SearchMode
        Creds.Initialize(SearchString, deprecated)
        Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Private Sub Creds_onSelectedCreditor() Handles Creds.onSelectedCreditor
        Try
            Me.SelectedCreditor = Creds.SelectedCreditor
            ' A selection event with no creditor leaves the form open.
            If Not Me.SelectedCreditor Is Nothing Then
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
                SharedSession.Session.Creditors.ClearCache()
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("frmCreditors.Creds_onSelectedCreditor()", ex)
        End Try
    End Sub
End Class
