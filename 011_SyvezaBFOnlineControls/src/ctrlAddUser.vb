''' <summary>
''' Collects a login, a display name and a password typed twice, then turns them into a saved user
''' once each check passes. A host must call Initialize to set the captions before showing the
''' control. The OK button and Enter in the second password box both run CreateUser. CreateUser
''' validates the input, creates the user, optionally adds a personal group and home folder, sets
''' the password, writes an audit entry and raises onOK, after which the host reads NewUser. Cancel
''' only raises onCancel.
''' </summary>
Public Class ctrlAddUser
    Public Event onOK()
    Public Event onCancel()

    ''' <summary>
    ''' Set only at the end of a successful CreateUser, so NewUser stays Nothing until onOK has been
    ''' raised.
    ''' </summary>
    Private _User As Entities.User

    Public Sub Initialize()
        SetCaptions()
    End Sub

    Private Sub SetCaptions()
        btnCancel.Text = Session.Translate.GetText("CANCEL")
        btnOK.Text = Session.Translate.GetText("OK")
        chkChange.Text = "(" + Session.Translate.GetText("PWD_MUSTCHANGE") + ")"
        lblLogin.Text = Session.Translate.GetText("USERLOGIN_TEXT")
        lblName.Text = Session.Translate.GetText("NAME")
        lblPwd1.Text = Session.Translate.GetText("PASSWORD")
        lblPwd2.Text = Session.Translate.GetText("PASSWORD")

        ' New users default to having to change their password, and this is reset each time
        ' Initialize runs.
        chkChange.Checked = True
    End Sub

    Private Sub ctrlAddUser_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    Public ReadOnly Property NewUser As Entities.User
        Get
            Return _User
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        CreateUser()
    End Sub

    Private Sub CreateUser()
        ' The progress marker is written into every reported exception so a report shows how far
        ' creation got. For example, State=5 means Users.Add threw.
        Dim sState As Integer = 0
        Try
            ' An empty or blank login or name returns silently with no message, leaving the
            ' control as it is.
            If txtLogin.Text.Trim = "" Then Return
            If txtName.Text.Trim = "" Then Return

            sState = 1
            ' Password is correct
            If pwd1.Text <> pwd2.Text Then
                MessageBox.Show(Session.Translate.GetText("PWD_IDENTICAL"),
                                Session.Translate.GetText("PWD_WEAK"),
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Password is strong enough
            Dim pwdValRes = Session.ApiClient.ValidatePasswordComplexity(pwd1.Text)
            ' The complexity check only runs once both entries match, and its messages are
            ' combined into one translated text for the box.
            If Not pwdValRes.IsValid Then
                MessageBox.Show(Session.Translate.GetPasswordValidationText(pwdValRes.ValidationMessages),
                                Session.Translate.GetText("PWD_WEAK"),
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Duplicates are checked on the trimmed login before anything is written.
            sState = 2
            ' Login already exists
            If Session.Users.LoginExists(txtLogin.Text.Trim) Then
                MessageBox.Show(Session.Translate.GetText("NEW_USER_ALREADY_EXISTS", txtLogin.Text.Trim),
                                Session.Translate.GetText("NEW_USER"),
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            sState = 3
            'Create a new user
            Dim newUsr As New Entities.User(Session)
            ' Never filled in; it serves as the empty before side of the audit comparison at the
            ' end.
            Dim oldUsr As New Entities.User(Session)
                sState = 4
                newUsr.login = txtLogin.Text.Trim
                sState = 5
                Session.Users.Add(newUsr)
                sState = 6
                ' The user is added with only its login, then the cache is cleared and the record
                ' is reloaded by login, so the later edits and Save act on the stored user.
                Session.Users.ClearCache()
                sState = 7
                newUsr = Session.Users.GetByLoginOld(newUsr.login)
                sState = 8
                newUsr.ChangePassword = chkChange.Checked
                sState = 9
                newUsr.DisplayName = txtName.Text
                sState = 10
                newUsr.Enabled = True
                sState = 11
                newUsr.Save()
                sState = 12

                ' Every new user joins the group with this fixed id, joined by the group's name
                ' rather than its id.
                Dim OldUsersGroup As Entities.Usergroup = Session.AccessControl.Usergroups.GetGroup(New Guid("44f50b74-e053-4276-8256-3e528b385560"))
                sState = 13
                newUsr.JoinGroup(OldUsersGroup.Name)
            sState = 14

            ' Failures here are reported with state 14 but do not stop the password from being
            ' set, the audit or onOK.
            Try
                If Session.Configuration.GetKeyValue("AutoCreateUserGroupOnNewUser") = "1" Then
                    Dim newGroup As Entities.Usergroup = Session.AccessControl.Usergroups.Add(newUsr.DisplayName)
                    ' The personal group is named after the display name, and the user joins it by
                    ' that name.
                    newUsr.JoinGroup(newUsr.DisplayName)

                    ' Create folder
                    If Session.Configuration.GetKeyValue("AutoCreateHomeFolder").Trim <> "" Then
                        Try
                            ' The setting must hold the parent folder's GUID text. A bad value
                            ' throws into the catch below, which shows a message instead of
                            ' reporting.
                            Dim FolderId As Guid = New Guid(Session.Configuration.GetKeyValue("AutoCreateHomeFolder").ToString)
                            Dim newFolder As New Entities.TreeItem(Session)

                            newFolder.Id = System.Guid.NewGuid()
                            newFolder.Name = newUsr.DisplayName
                            newFolder.TreeName = "BOARDDOCUMENTS"
                            newFolder.ParentId = FolderId
                            newFolder.ImageKey = "folder"
                            Session.TreeItems.Add(newFolder)

                            ' Adds a security row linking the new folder to the new group with
                            ' DenyAccess 0. The caches are then cleared and the board menu
                            ' reloaded so the folder shows.
                            Dim sql = "INSERT INTO treeitemssecurity (TreeName,folderId,UserGroupId,DenyAccess) " &
                            "VALUES ('BOARDDOCUMENTS','" + newFolder.Id.ToString + "','" + newGroup.Id.ToString + "',0)"
                            Session.Invoices.ExecuteSQL(sql)
                            Session.TreeItemSecurities.ClearCache()
                            Session.Invoices.FireOnReloadBoardMenuTree()
                        Catch excpf As Exception
                            MessageBox.Show("Could not create Homefolder" + ControlChars.NewLine + excpf.Message, "Create homefolder", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End If
            Catch ex As Exception
                Session.Exceptions.Report("ctrlAddUser(AutoCreateUserGroupOnNewUser=1) State=" + sState.ToString + ":" + ex.Message, ex)
            End Try

            ' The password is set only after Save and group handling, using the first entry, which
            ' already matches the second.
            Session.Users.ChangeUserPassword(newUsr, pwd1.Text)
            _User = newUsr

            Session.ApiClient.CreateAuditDifferences(oldUsr, _User, Library.DTO.AdminLogInfo.ActionTypes.User, Library.DTO.AdminLogInfo.EventTypes.Create)
            RaiseEvent onOK()

        Catch ex As Exception
            Session.Exceptions.Report("ctrlAddUser(main) State=" + sState.ToString + ":" + ex.Message, ex)
        End Try
    End Sub

    Private Sub pwd2_KeyDown(sender As Object, e As KeyEventArgs) Handles pwd2.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the confirmation box acts like pressing OK.
            CreateUser()
        End If
    End Sub
End Class
