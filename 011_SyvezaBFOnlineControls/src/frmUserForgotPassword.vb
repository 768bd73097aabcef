''' <summary>
''' Windows form that sends a username to the shared session's API client for a password reset,
''' reports the outcome in a message box and closes; Initialize must run first so the serial and API
''' URL passed on each reset are set.
''' </summary>
Public Class frmUserForgotPassword

    Private _Serial As String
    Private _apiUrl As String

    ''' <summary>
    ''' Until this runs, _Serial and _apiUrl stay Nothing and the captions are unset.
    ''' </summary>
    Public Sub Initialize(serial As String, apiUrl As String)
        _Serial = serial
        _apiUrl = apiUrl
        LoadCaptions()
    End Sub

    Public Sub LoadCaptions()
        lblEnterUsername.Text = "Indtast dit login (brugernavn):"
        btnCancel.Text = "Cancel"
        btnResetPassword.Text = "Nulstil"
        Text = "Nulstil password"
    End Sub

    Private Sub btnResetPassword_Click(sender As Object, e As EventArgs) Handles btnResetPassword.Click
        ResetPassword()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Enter and Escape mirror the reset and cancel buttons.
    ''' </summary>
    Private Sub txtUsername_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUsername.KeyDown
        If e.KeyCode = Keys.Enter Then
            ResetPassword()
        ElseIf e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

    Private Sub ResetPassword()
        ' After trimming, a username of only spaces counts as empty, so nothing is sent and the
        ' form stays open.
        Dim username As String = txtUsername.Text.Trim
        If username <> "" Then
            ' "DK" is always passed as the second argument.
            Dim ret As Boolean = SharedSession.Session.ApiClient.ResetPassword(username, "DK",
                                                                      _Serial, _apiUrl)
            Dim s As New Text.StringBuilder
            ' Both outcomes close the form after the message; only the text and icon differ.
            If ret = False Then
                s.AppendLine("Dit password kan ikke nulstilles.")
                s.AppendLine("Kontakt din Administrator.")
                MessageBox.Show(s.ToString, "Nulstil password", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Close()
            Else
                s.AppendLine("Dit password er nulstillet.")
                s.AppendLine("Du vil modtage en e-mail med et nyt password.")
                MessageBox.Show(s.ToString, "Nulstil password", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Close()
            End If
        End If
    End Sub

End Class
