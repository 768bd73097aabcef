Imports System.Text.RegularExpressions

''' <summary>
''' User control for changing the current user's email address. Both the Save button and the Return
''' key route into saveEmail, which validates the text and sends it through the session's API
''' client.
''' </summary>
Public NotInheritable Class ctrlSetEmail

    ''' <summary>
    ''' Must run before use: it sets captions and fills the box with the current user's address.
    ''' </summary>
    Public Sub Initialize()
        lblSetEmail.Text = SharedSession.Session.Translate.GetText("SET_EMAIL_LABEL")
        btnSave.Text = SharedSession.Session.Translate.GetText("SAVE")
        lblEmail.Text = SharedSession.Session.Translate.GetText("EMAIL")
        ' Prefills the box with the stored address, so saving unchanged text sends the same value
        ' again.
        emailInput.Text = SharedSession.Session.Users.CurrentUser.Email
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        saveEmail()
    End Sub

    Private Sub emailInput_KeyDown(sender As Object, Argument As KeyEventArgs) Handles emailInput.KeyDown
        ' Return saves exactly as the Save button does.
        If Argument.KeyCode = Keys.Return Then
            saveEmail()
        End If
    End Sub

    Private Sub saveEmail()
        Dim email As String
        Dim filter As Regex
        Dim match As Boolean

        filter = New Regex("^([\w\.\-]+)@([\w\-]+)((\.(\w){2,})+)$")
        email = emailInput.Text

        ' Empty input is reported before the pattern is tried.
        If email = "" OrElse email = Nothing Then
            MessageBox.Show(SharedSession.Session.Translate.GetText("EMAIL_EMPTY"),
                            SharedSession.Session.Translate.GetText("PLEASE_ENTER_EMAIL"),
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            match = filter.IsMatch(email)
            If match = True Then
                ' onSave is raised only after SetUserEmail returns True.
                If SharedSession.Session.ApiClient.SetUserEmail(email) Then
                    MessageBox.Show(SharedSession.Session.Translate.GetText("EMAIL_UPDATED"),
                                    SharedSession.Session.Translate.GetText("EMAIL_UPDATED_SUCCESSFULLY"),
                                    MessageBoxButtons.OK)
                    ' MessageBox.Show is modal, so listeners hear of the save only after the user
                    ' dismisses the confirmation.
                    RaiseEvent onSave()
                End If
            Else
                MessageBox.Show(SharedSession.Session.Translate.GetText("EMAIL_NOT_VALID"),
                                SharedSession.Session.Translate.GetText("ENTER_VALID_EMAIL"),
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Carries no arguments, so handlers must read the new address from elsewhere.
    ''' </summary>
    Public Event onSave()

End Class
