' Shows ctnotes for a single record. Initialize binds the control to this form and to the
' Regarding id.
Imports SharedSession

Public Class frmNotes

    Public _isSaved As Boolean = False

    Public Property IsSaved() As Boolean
        Get
            Return _isSaved
        End Get
        Set(ByVal value As Boolean)
            _isSaved = value
        End Set
    End Property

    Public Sub Initialize(ByVal Regarding As Guid)
        Me.ctnotes.InitializeWithForm(Me)
        Me.ctnotes.Regarding = Regarding
        Me.Text = Session.Translate.GetText("NOTES")

        ' When NotesMultiLineView is "1", the large multi-line view is used. Any other value keeps
        ' the control's default view style.
        If Session.Configuration.GetKeyValue("NotesMultiLineView") = "1" Then
            Me.ctnotes.ViewStyle = ctrlNotes.NoteViewStyle.Large
        End If
    End Sub

    Private Sub frmNotes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
