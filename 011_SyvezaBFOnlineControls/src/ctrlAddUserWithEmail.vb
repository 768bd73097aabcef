' A Windows Forms user control that collects a login, a display name and an email, validates them,
' and creates a new user through the shared session. The OK button and Enter in the email box both
' call CreateUser. CreateUser runs ValidateEntry, adds the user by login, reloads it, sets its
' properties and saves it, then joins it to a standard group and, if configured, to its own group
' with a home folder. It then sets a random password, saves again, exposes the user through
' NewUser and requests a creation notification. onOK is raised only when that notification
' succeeds, while Cancel just raises onCancel.
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports Syveza.BFOnline.Library.DTO
Imports Syveza.Entities


Public Class ctrlAddUserWithEmail
    ''' <summary> Raised when user creation is successful and notifications are sent to the user. </summary>
    Public Event onOK()
    ''' <summary> Raised when user has clicked Cancel button. </summary>
    Public Event onCancel()
    ''' <summary>
    ''' Holds the user from the last attempt that reached the final save, and stays Nothing until an
    ''' attempt gets that far.
    ''' </summary>
    Private _User As Entities.User

    ''' <summary> Initializes components for new user creation. </summary>
    Public Sub Initialize()
        ' Set localization to captions
        SetCaptions()
        ' Hides any validation message left over from an earlier use of the control.
        lblEmailValidaiton.Visible = False
    End Sub

    ''' <summary> Localizes captions. </summary>
    Private Sub SetCaptions()
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
        btnOK.Text = SharedSession.Session.Translate.GetText("OK")
        lblLogin.Text = SharedSession.Session.Translate.GetText("USERLOGIN_TEXT")
        lblName.Text = SharedSession.Session.Translate.GetText("NAME")
        lblEmail.Text = SharedSession.Session.Translate.GetText("EMAIL")
    End Sub

    Private Sub ctrlAddUser_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Raise Cancel click event
        RaiseEvent onCancel()
    End Sub

    ''' <summary>
    ''' The host reads this after onOK; it is set before the notification step, so it is also filled
    ''' when the notification fails.
    ''' </summary>
    Public ReadOnly Property NewUser As Entities.User
        Get
            Return _User
        End Get
    End Property

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        CreateUser()
    End Sub

    Private Sub CreateUser()

        ' ValidateEntry already ensures a non-blank login, name and email and an email that
        ' MailAddress can parse.
        If ValidateEntry() Then

            ' Both exception reports include iState, so "State=7" means the exception came after
            ' the cache was cleared, for example while reloading the user by login.
            Dim iState As Integer = 0 'Used for error catching

            Try
                If txtLogin.Text.Trim = "" Then Exit Sub
                If txtName.Text.Trim = "" Then Exit Sub

                iState = 1

                iState = 2

                ' On a duplicate login the user is warned, nothing is created and no event is
                ' raised, so the control stays open for correction.
                If SharedSession.Session.Users.LoginExists(txtLogin.Text.Trim) Then
                    MessageBox.Show(SharedSession.Session.Translate.GetText("NEW_USER_ALREADY_EXISTS", txtLogin.Text.Trim),
                                    SharedSession.Session.Translate.GetText("NEW_USER"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                iState = 3

                Dim dbUser As New Entities.User(SharedSession.Session)
                ' dbUserOLD is never filled, so the audit compares the created user against a
                ' blank user.
                Dim dbUserOLD As New Entities.User(SharedSession.Session)

                iState = 4

                dbUser.login = txtLogin.Text.Trim

                iState = 5
                ' Only the login is set before Add. Clearing the cache and re-reading by login
                ' makes dbUser the stored record, and the rest of the properties are set on that
                ' reloaded object.
                SharedSession.Session.Users.Add(dbUser)
                iState = 6
                SharedSession.Session.Users.ClearCache()
                iState = 7
                dbUser = SharedSession.Session.Users.GetByLoginOld(dbUser.login)

                iState = 8
                dbUser.ChangePassword = True

                iState = 9
                dbUser.DisplayName = txtName.Text

                iState = 10

                dbUser.Enabled = True

                iState = 11
                dbUser.Save()
                iState = 12
                ' Every new user joins, by name, the group with this fixed id.
                Dim oStandardGroup As Entities.Usergroup = SharedSession.Session.AccessControl.Usergroups.GetGroup(New System.Guid("44f50b74-e053-4276-8256-3e528b385560"))

                iState = 13
                'Add the new user to the insert default standard user group
                dbUser.JoinGroup(oStandardGroup.Name)
                iState = 14
                ' The email is assigned after the first Save, so it is stored by the Users.save
                ' call that follows the password change.
                dbUser.Email = txtEmail.Text.Trim
                iState = 15
                ' Failures in the optional per-user group and home folder steps are only reported
                ' here, and creation still goes on to the password, save and notification steps.
                Try
                    ' Only the exact value "1" turns this on. The group gets the user's display
                    ' name, and the user joins it by that name.
                    If SharedSession.Session.Configuration.GetKeyValue("AutoCreateUserGroupOnNewUser") = "1" Then
                        Dim oNewUserGroup As Entities.Usergroup = SharedSession.Session.AccessControl.Usergroups.Add(dbUser.DisplayName)
                        dbUser.JoinGroup(dbUser.DisplayName)

                        'Create Homfolder
                        If SharedSession.Session.Configuration.GetKeyValue("AutoCreateHomeFolder").Trim <> "" Then
                            Try

                                ' The setting must hold the parent folder's id as a GUID string. A
                                ' bad value throws, and the message box shows it while the
                                ' per-user group stays created.
                                Dim oNewHomeFolderid As Guid = New Guid(SharedSession.Session.Configuration.GetKeyValue("AutoCreateHomeFolder").ToString)
                                Dim oNewHomeFolder As New TreeItem(SharedSession.Session)
                                oNewHomeFolder.Id = Guid.NewGuid
                                oNewHomeFolder.Name = dbUser.DisplayName
                                oNewHomeFolder.TreeName = "BOARDDOCUMENTS"
                                oNewHomeFolder.ParentId = oNewHomeFolderid
                                oNewHomeFolder.ImageKey = "folder"
                                SharedSession.Session.TreeItems.Add(oNewHomeFolder)
                                ' Grants the new per-user group access (DenyAccess 0) to the new
                                ' folder in the BOARDDOCUMENTS tree. The security cache is then
                                ' cleared and a menu tree reload is fired so the folder appears.
                                Dim cmdText As String = "INSERT INTO treeitemssecurity (TreeName,folderId,UserGroupId,DenyAccess) " &
                                "VALUES ('BOARDDOCUMENTS','" & oNewHomeFolder.Id.ToString & "','" & oNewUserGroup.Id.ToString & "',0)"
                                Dim ds As DataSet = SharedSession.Session.Invoices.ExecuteSQL(cmdText)
                                SharedSession.Session.TreeItemSecurities.ClearCache()
                                SharedSession.Session.Invoices.FireOnReloadBoardMenuTree()
                            Catch ex As Exception
                                MessageBox.Show("Could not create Homefolder" & vbNewLine & ex.Message, "Create homefolder", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        End If

                    End If

                Catch ex As Exception
                    SharedSession.Session.Exceptions.Report("ctrlAddUser(AutoCreateUserGroupOnNewUser=1) State=" & iState.ToString & ":" & ex.Message, ex)
                End Try

                'Create a new GUID as password this user will get by email
                SharedSession.Session.Users.ChangeUserPassword(dbUser, Guid.NewGuid.ToString)
                ' The password is a random GUID string the user never sees. This save stores it
                ' together with the email set earlier.
                SharedSession.Session.Users.save(dbUser)

                _User = dbUser

                'SERVER
                SharedSession.Session.ApiClient.CreateAuditDifferences(dbUserOLD, _User,
                                                          AdminLogInfo.ActionTypes.User,
                                                          AdminLogInfo.EventTypes.Create)

                ' Everything is created now try sending notifications to a new user
                If SharedSession.Session.Users.SendCreateUserNotification(dbUser.Id.ToString) Then
                    ' When the notification succeeds, the host is told through onOK.
                    MessageBox.Show(SharedSession.Session.Translate.GetText("USER_CREATE_NOTIFICATION_SUCCESS"),
                                    SharedSession.Session.Translate.GetText("NOTIFICATIONS"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Raise OK click event
                    RaiseEvent onOK()
                Else
                    ' When the notification fails, no event is raised even though the user already
                    ' exists, so pressing OK again takes the duplicate-login path.
                    MessageBox.Show(SharedSession.Session.Translate.GetText("USER_CREATE_NOTIFICATION_ERROR"),
                                    SharedSession.Session.Translate.GetText("NOTIFICATIONS"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                ' Steps that already ran are not undone, so an exception here can leave a user
                ' that was added but only partly configured.
                SharedSession.Session.Exceptions.Report("ctrlAddUser(main) State=" & iState.ToString & ":" & ex.Message, ex)
            End Try
        End If
    End Sub

    Private Sub pwd2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        ' Enter starts the same path as the OK button.
        If e.KeyCode = Keys.Enter Then CreateUser()
    End Sub

#Region "Email validation "
    Private Sub TxtEmail_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtEmail.Validating
    End Sub

    Private Function ValidateEntry() As Boolean
        ' The three fields are checked together, and a single shared message covers any blank
        ' field.
        If String.IsNullOrWhiteSpace(txtLogin.Text.Trim()) _
            Or String.IsNullOrWhiteSpace(txtName.Text.Trim()) _
            Or String.IsNullOrWhiteSpace(txtEmail.Text.Trim()) Then
            'message shows in red
            lblEmailValidaiton.Visible = True
            lblEmailValidaiton.Text = SharedSession.Session.Translate.GetText("USER_CREATE_REQUIRED_FIELDS")
            Return False
        Else
            Try
                ' The MailAddress is built only as a format check. For example, "user.example.com"
                ' has no "@", so the constructor throws and the wrong-format message is shown.
                Dim strNewEmail As Object = New MailAddress(txtEmail.Text)
            Catch ex As Exception
                lblEmailValidaiton.Text = SharedSession.Session.Translate.GetText("WRONG_EMAIL_FORMAT")
                lblEmailValidaiton.Visible = True
                Return False
            End Try
            ' On success, the label is cleared so a stale error does not stay visible.
            lblEmailValidaiton.Visible = False
            lblEmailValidaiton.Text = ""
            Return True
        End If
    End Function

    Private Sub TxtEmail_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
        ' Each Enter press runs validation again before any creation attempt.
        If e.KeyCode = Keys.Enter Then CreateUser()
    End Sub

#End Region
End Class
