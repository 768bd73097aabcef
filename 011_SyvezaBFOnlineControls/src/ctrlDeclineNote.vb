''' <summary>
''' Collects a decline note for one document and reports the user's choice through the onOK and
''' onCancel events. Initialize must run first: it stores the document id and display mode, sets
''' translated captions, reads the minimum note length from configuration and calls Recheck. Every
''' text change calls Recheck again, which in mandatory mode enables OK only once the trimmed note
''' reaches the minimum. Pressing OK records a history event and a note for nonblank text before
''' raising onOK.
''' </summary>
Public Class ctrlDeclineNote
    Dim Document As Guid
    ''' <summary>
    ''' Kept at 1 or more, so a mandatory note can never be blank.
    ''' </summary>
    Dim Minimum As Integer = 1
    Dim Mode As DeclineNoteDisplayMode

    Event onOK()
    Event onCancel()

    Private Sub btnCancel_Click(Sender As Object, Argument As EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    Private Sub btnOk_Click(Sender As Object, Argument As EventArgs) Handles btnOk.Click
        ' Only a trimmed note of at least one character is recorded, but onOK is raised either
        ' way.
        If txtMessage.Text.Trim.Length > 0 Then
            ' Both the history event and the note store the untrimmed text.
            SharedSession.Session.Flow.AddHistoryEvent(Document, HistoryEvent.DECLINED, txtMessage.Text)
            SharedSession.Session.Notes.Addnote(Document, txtMessage.Text)
        End If
        RaiseEvent onOK()
    End Sub

    Private Sub txtMessage_TextChanged(Sender As Object, Argument As EventArgs) Handles txtMessage.TextChanged
        Recheck()
    End Sub

    Public Sub Initialize(Document As Guid, Mode As DeclineNoteDisplayMode)
        Me.Document = Document
        Me.Mode = Mode

        Text = SharedSession.Session.Translate.GetText("DECLINE_NOTE")
        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
        lblDeclineNote.Text = SharedSession.Session.Translate.GetText("DECLINE_NOTE_MSG")

        Dim value As Integer
        ' A value of "0" or "-5" gives 1 and "20" gives 20, while non-numeric text leaves the
        ' current minimum unchanged.
        If Integer.TryParse(SharedSession.Session.Configuration.GetKeyValue("Declinenote_MinimumLength"), value) Then
            Minimum = Math.Max(1, value)
        End If

        ' The OK button starts disabled, so without this call it stays disabled until the first
        ' keystroke, even where the note is optional.
        Recheck()
    End Sub

    Private Sub Recheck()
        If Mode = DeclineNoteDisplayMode.DisplayMandatory Then
            If txtMessage.Text.Trim.Length >= Minimum Then
                btnOK.Enabled = True
                Label_Count.ForeColor = Color.Green
            Else
                btnOK.Enabled = False
                Label_Count.ForeColor = Color.Red
            End If
            Label_Count.Visible = True
            ' For example, "  abc " with a minimum of 5 shows "3/5" in red.
            Label_Count.Text = txtMessage.Text.Trim.Length & "/" & Minimum
        Else
            ' In any other mode, OK is enabled even for empty text.
            btnOK.Enabled = True
            Label_Count.Visible = False
        End If
    End Sub
End Class
