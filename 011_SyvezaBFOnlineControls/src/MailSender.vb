' Shows a mail dialog that gathers an optional alternative sender login, a recipient, a subject
' and a body, with labels taken from the session's translation service. Clicking send checks the
' fields in a fixed order and closes the dialog with an OK result only when the required fields
' pass. The address is checked by RegexUtilities, which first converts a Unicode domain to its
' ASCII form and then matches the whole address against a pattern. The alternative-sender checkbox
' controls whether the username and password boxes are required, because validation only looks at
' visible boxes.
Imports System.Text.RegularExpressions
Imports System.Globalization

Public Class frmMailSender
    Public Sub New()


        ' Tento hovor určený pro návrháře je vyžadován.
        InitializeComponent()

        ' Přidejte libovolný inicializační kód za volání InitializeComponent().
        Me.StartPosition = FormStartPosition.CenterScreen
        ' Setting Checked to False raises no CheckedChanged if it is already False, so the helper
        ' is called directly to hide the credential fields at start.
        isOtherSender.Checked = False
        isOtherSenderChecked()

        Me.Text = "Mail sender"
        ''''''''''''''''''''Translation labels'''''''''''''''''''''
        Label1.Text = SharedSession.Session.Translate.GetText("OTHER_USER")
        Label2.Text = SharedSession.Session.Translate.GetText("USERNAME")
        Label3.Text = SharedSession.Session.Translate.GetText("PASSWORD")
        Label4.Text = SharedSession.Session.Translate.GetText("TO")
        Label5.Text = SharedSession.Session.Translate.GetText("SUBJECT")
        Label6.Text = SharedSession.Session.Translate.GetText("TEXT")
        Label7.Text = SharedSession.Session.Translate.GetText("SEND_TO_SENDER")
        ''''''''''''''''''''Translation buttons''''''''''''''''''''
        cancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
    End Sub
    ''' <summary>
    ''' The Visible flags set here decide in send_Click whether username and password count as
    ''' required.
    ''' </summary>
    Private Sub isOtherSenderChecked()

        Label2.Visible = isOtherSender.Checked
        username.Visible = isOtherSender.Checked
        Label3.Visible = isOtherSender.Checked
        password.Visible = isOtherSender.Checked
    End Sub

    Private Sub send_Click(sender As Object, e As EventArgs) Handles send.Click

        Dim subjectAndTextErrors As String = ""
        Dim nullerror As String = ""
        Dim nullfound As Boolean = False
        Dim subject_or_text_notfound As Boolean = False
        Dim listOfTextBoxes As List(Of TextBox) = New List(Of TextBox)({username, password, e_mail})
        Dim textFromTextbox As List(Of TextBox) = New List(Of TextBox)({subject, textBody})

        ' Hidden boxes are skipped, so with the checkbox cleared only e_mail can be reported as
        ' missing.
        For Each textBox As TextBox In listOfTextBoxes
            If String.IsNullOrWhiteSpace(textBox.Text) And textBox.Visible = True Then
                nullerror += textBox.Name + "  " & SharedSession.Session.Translate.GetText("MAIL_MUST_BE") + Environment.NewLine
                nullfound = True
            End If
        Next

        For Each textBox As TextBox In textFromTextbox
            If String.IsNullOrWhiteSpace(textBox.Text) And textBox.Visible = True Then
                subjectAndTextErrors += textBox.Name + " " & SharedSession.Session.Translate.GetText("MAIL_IS_NOT") + Environment.NewLine
                subject_or_text_notfound = True
            End If
        Next


        ' Missing required fields stop the send first, then a malformed address stops it; an empty
        ' subject or body only gives a warning, and the dialog still returns OK.
        If nullfound = True Then
            MessageBox.Show(nullerror, SharedSession.Session.Translate.GetText("ERRORS"))
            Exit Sub
        End If

        Dim MailValidator As RegexUtilities = New RegexUtilities
        If MailValidator.IsValidEmail(e_mail.Text) = False Then
            MessageBox.Show(SharedSession.Session.Translate.GetText("MAIL_WRONG_FORMAT"), SharedSession.Session.Translate.GetText("WARNINGS"))
            Exit Sub
        End If
        If subject_or_text_notfound = True Then
            MessageBox.Show(subjectAndTextErrors, SharedSession.Session.Translate.GetText("WARNINGS"))
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub


    Private Sub isOtherSender_CheckedChanged(sender As Object, e As EventArgs) Handles isOtherSender.CheckedChanged
        isOtherSenderChecked()
    End Sub

    Private Sub cancel_Click(sender As Object, e As EventArgs) Handles cancel.Click
        Me.Close()
    End Sub
End Class

Public Class RegexUtilities
    ''' <summary>
    ''' DomainMapper sets this flag during Regex.Replace and IsValidEmail reads it afterwards, so it
    ''' must be reset at the start of each call.
    ''' </summary>
    Dim invalid As Boolean = False

    Public Function IsValidEmail(strIn As String) As Boolean
        invalid = False
        If String.IsNullOrEmpty(strIn) Then
            Return False
        End If

        ' Use IdnMapping class to convert Unicode domain names.
        Try
            ' For "a@b@c" the first "@" matches, so group 2 is "b@c" and the whole tail goes
            ' through IdnMapping; a Replace timeout counts as invalid.
            strIn = Regex.Replace(strIn, "(@)(.+)$", AddressOf Me.DomainMapper, RegexOptions.None, TimeSpan.FromMilliseconds(200))
        Catch ex As RegexMatchTimeoutException
            Return False
        End Try

        If invalid Then
            Return False
        End If

        ' Return true if strIn is in valid e-mail format.
        Try
            ' The local part is either quoted or starts and ends with a letter or digit and has no
            ' double dots; the domain is either a bracketed four-number literal or dotted labels
            ' ending in one of 2 to 24 characters.
            Return Regex.IsMatch(strIn, "^(?("")("".+?(?<!\\)""@)|(([0-9a-z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-z])@))" & "(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-z][-\w]*[0-9a-z]*\.)+[a-z0-9][\-a-z0-9]{0,22}[a-z0-9]))$",
                RegexOptions.IgnoreCase, TimeSpan.FromMilliseconds(250))
        Catch ex As RegexMatchTimeoutException
            Return False
        End Try
    End Function

    Private Function DomainMapper(match As Match) As String

        ' IdnMapping class with default property values.
        Dim idn As IdnMapping = New IdnMapping

        ' Group 1 is the "@" and group 2 is the rest; if GetAscii throws, the flag is set and the
        ' domain is returned unchanged.
        Dim domainName As String = match.Groups(2).Value
        Try
            domainName = idn.GetAscii(domainName)
        Catch ex As ArgumentException
            invalid = True
        End Try
        Return match.Groups(1).Value + domainName

    End Function

End Class
