''' <summary>
''' Hosts the Lang control in a dialog that applies the chosen language on Enter or OK and then
''' closes, applies it without closing on Apply, and closes without applying on Escape, Cancel or
''' the control's onClose event. Captions are retranslated through the session's onLanguageChanged
''' event, which is subscribed when Lang loads and unsubscribed when the form closes.
''' </summary>
Public Class frmSelectLanguage

    Private Sub frmSelectLanguage_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

        ' Enter behaves like OK: apply first, then close.
        If e.KeyCode = Keys.Enter Then
            Lang.ApplyLanguage()
            Me.Close()
        End If

        If e.KeyCode = Keys.F1 Then
            SharedSession.Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub

    Private Sub Lang_Load(sender As Object, e As EventArgs) Handles Lang.Load
        ' Without the matching RemoveHandler in FormClosed, the session event would keep a
        ' reference to this closed form and keep calling SetCaptions on it.
        AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
        ' Captions are set in the current language before Lang.Initialize runs.
        SetCaptions()
        Lang.Initialize()
    End Sub

    Private Sub frmSelectLanguage_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
    End Sub

    Private Sub SetCaptions()
        Me.Text = SharedSession.Session.Translate.GetText("SELECT_LANGUAGE")

        btnApply.Text = SharedSession.Session.Translate.GetText("APPLY")
        BtnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
    End Sub

    Private Sub Lang_onClose() Handles Lang.onClose
        Me.Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Lang.ApplyLanguage()
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Lang.ApplyLanguage()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
