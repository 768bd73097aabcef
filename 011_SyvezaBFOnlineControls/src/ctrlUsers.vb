' Lists the session's users in a list view with their approval limit, status, workflows and
' groups, and lets the operator edit, add, filter and export them. Loading runs initialize once
' outside the designer. It removes the log tab for users without SHOWLOGS read permission, fills
' the rows through Loadusers and then sets captions. Selecting a row sets _User, which Edit reads;
' after each dialog the user cache is cleared and Loadusers rebuilds every row. _LoadAllUsers,
' flipped by the show-all button, is passed to each reload so the choice survives refreshes and
' searches.
Imports System.IO
Imports SyveZa.BatchFlow4.Controls.AdminLog

Public Class ctrlUsers
    ''' <summary>
    ''' Entity behind the selected row, or Nothing when no row is selected; Edit replaces it with a
    ''' fresh copy fetched by Id.
    ''' </summary>
    Private _User As Entities.User = Nothing
    ''' <summary>
    ''' When True, deactivated users are listed as well as enabled ones.
    ''' </summary>
    Private _LoadAllUsers As Boolean = False

    Private Sub ctrlUsers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Session objects are only touched at run time, so the designer can open the control.
        If Not Me.DesignMode Then
            initialize()
        End If
    End Sub

    Private Sub initialize()
        ' Mono lays a ToolStripTextBox out at its text's width (0 when empty): the designer's width is kept.
        txtSearchBox.Control.MinimumSize = New Size(150, 0)
        txtSearchBox.Control.MaximumSize = txtSearchBox.Control.MinimumSize
        ' Only users with the SHOWLOGS permission may see the user log
        If CType(SharedSession.Session.AccessControl.Permissions.GetPermission("SHOWLOGS"), Entities.AccessProfile).Read = True Then
            CtrlAdminLog1.InitializeData(AdminLogActionType.UserPermission, False)
        Else
            UsersTabs.Controls.Remove(TabLog)
        End If

        Loadusers(_LoadAllUsers)
        Setcaptions()

        ' With MaxUsers at 10, a tenth user makes the licence label visible.
        If SharedSession.Session.Users.Items.Count >= SharedSession.Session.Configuration.MaxUsers Then
            lblLicenses.Visible = True
        Else
            lblLicenses.Visible = False
        End If

        ' This runs after Setcaptions, which addresses columns by fixed index; ColMax stays in place,
        ' hidden, so each row's sub items still fall under their columns.
        Initialize_display()
    End Sub

    Public Sub Initialize_display()
        Dim dbtype As String = SharedSession.Session.Configuration.GetKeyValue("DBTYPE")
        ' Any other DBTYPE value leaves the column at its designer width.
        If dbtype = "CONTRACTARCHIVE" Then
            ColMax.Width = 0
        End If
    End Sub

    Private Sub Add()
    End Sub

    Private Sub Edit()
        If _User Is Nothing Then Return
        Dim clone = _User.Clone()

        Dim frm As New Controls.frmUser
        ' The cache is cleared and the user re-read by Id, so the dialog edits current stored data
        ' and not the entity held in the row's Tag.
        SharedSession.Session.Users.ClearCache()
        _User = SharedSession.Session.Users.GetById(_User.Id)

        ' If Initialize returns False, no dialog is shown and the list is not reloaded; the form
        ' is disposed either way.
        If frm.Initialize(_User) Then
            frm.ShowDialog(Me)

            SharedSession.Session.Users.ClearCache()
            Loadusers(_LoadAllUsers)
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds every row from the session's user list. Filter is a case-insensitive substring
    ''' match on display name or login: "an" matches display name "Hannah" or login "jan".
    ''' </summary>
    Private Sub Loadusers(LoadAll As Boolean, Optional Filter As String = Nothing)
        lw.Items.Clear()

        ' Flow data is fetched once per reload and then searched per user.
        Dim flowData As DataSet = SharedSession.Session.Flow.GetFlowprofilesWithUsers()
        Dim userlist As List(Of Entities.User) = SharedSession.Session.Users.Items()
        ' Apply filter
        If Not String.IsNullOrEmpty(Filter) Then
            userlist = userlist.Where(Function(u) u.DisplayName.ToLower.Contains(Filter.ToLower) Or u.Login.ToLower.Contains(Filter.ToLower)).ToList()
        End If

        For Each u As Entities.User In userlist
            ' A row is shown when the user is enabled or LoadAll is set, and service users appear
            ' only when the current login is "syveza".
            If (u.Enabled = True Or LoadAll = True) And _
               (SharedSession.Session.Users.CurrentUser.UserInfo.Login = "syveza" Or Not u.ServiceUser) Then
                ' Sub items are added as name, login, limit, status, workflows, groups. This order
                ' must match column indexes 0 to 5, which Setcaptions and the export rely on.
                Dim lvItem As ListViewItem = lw.Items.Add(u.DisplayName)

                lvItem.SubItems.Add(u.login)
                ' A limit of 5000 with code EUR shows "EUR 5000"; zero or less leaves the cell
                ' empty so columns stay aligned.
                If u.MaxApprove > 0 Then
                    lvItem.SubItems.Add(u.CurrencyCode & " " & u.MaxApprove.ToString())
                Else
                    lvItem.SubItems.Add("")
                End If

                Dim groupNames As String = ""
                For Each g As Entities.Usergroup In u.Groups
                    ' Each name gets a leading ", ". The first two characters are cut later, so ",
                    ' A, B" becomes "A, B".
                    groupNames += ", " & g.Name
                Next
                Dim workflows As String = ""
                If Not flowData Is Nothing AndAlso flowData.Tables.Count > 0 Then
                    Dim _dataTable As DataTable = flowData.Tables(0)
                    ' Single quotes are doubled for the Select expression, so O'Neil becomes
                    ' 'O''Neil'; a Nothing login is matched as an empty string.
                    Dim _rows As DataRow() = _dataTable.Select("UserLogin=" + "'" + If(u.Login, "").Replace("'", "''") + "'")
                    For Each row As DataRow In _rows
                        If workflows.Length > 0 Then workflows += ", "
                        ' The first column of each matching row is joined with ", ".
                        workflows += row.Item(0)
                    Next
                End If

                Dim statusText As String = ""
                ' lw_SelectedIndexChanged reads the entity back from Tag.
                lvItem.Tag = u

                If u.Enabled Then
                    ' Enabled users use image 0 and disabled users image 1, for both the normal
                    ' and the state image.
                    lvItem.ImageIndex = 0
                    lvItem.StateImageIndex = 0
                    statusText = SharedSession.Session.Translate.GetText("ACTIVE")
                Else
                    lvItem.ImageIndex = 1
                    lvItem.StateImageIndex = 1
                    statusText = SharedSession.Session.Translate.GetText("DEACTIVE")
                End If
                lvItem.SubItems.Add(statusText)

                If workflows.Length > 0 Then
                    lvItem.SubItems.Add(workflows)
                Else
                    lvItem.SubItems.Add("")
                End If

                If groupNames.Length() > 0 Then
                    lvItem.SubItems.Add(groupNames.Remove(0, 2))
                Else
                    lvItem.SubItems.Add("")
                End If
            End If
        Next

        ' Disable add user button if license limit is reached
        If SharedSession.Session.Users.Items().Count >= SharedSession.Session.Configuration.MaxUsers Then
            btnNew.Enabled = False
        Else
            btnNew.Enabled = True
        End If

        ' The log is refreshed only when its tab was kept, which means the user has SHOWLOGS read
        ' permission.
        If UsersTabs.Controls.Contains(TabLog) Then CtrlAdminLog1.InitializeData(AdminLogActionType.UserPermission, False)
    End Sub

    Private Sub lw_DoubleClick(sender As Object, e As EventArgs) Handles lw.DoubleClick
        Edit()
    End Sub

    Private Sub lw_KeyDown(sender As Object, e As KeyEventArgs) Handles lw.KeyDown
        If e.KeyCode = Keys.Enter Then
            Edit()
        End If
    End Sub

    Private Sub lw_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lw.SelectedIndexChanged
        If lw.SelectedItems.Count = 0 Then
            _User = Nothing
        Else
            ' Only the first selected row is used.
            _User = CType(lw.SelectedItems(0).Tag, Entities.User)
        End If
    End Sub

    Private Sub Setcaptions()
        TabUsers.Text = SharedSession.Session.Translate.GetText("USERS")
        TabLog.Text = SharedSession.Session.Translate.GetText("LOG")
        lw.Columns(0).Text = SharedSession.Session.Translate.GetText("NAME")
        lw.Columns(1).Text = SharedSession.Session.Translate.GetText("USERLOGIN")
        ' Index 2 is skipped here; ColMax gets its caption further down.
        lw.Columns(3).Text = SharedSession.Session.Translate.GetText("STATUS")
        lw.Columns(4).Text = SharedSession.Session.Translate.GetText("FLOW")
        lw.Columns(5).Text = SharedSession.Session.Translate.GetText("GROUPS")
        btnNew.Text = SharedSession.Session.Translate.GetText("ADD")
        btnEdit.Text = SharedSession.Session.Translate.GetText("EDIT")
        btnShowallusers.Text = SharedSession.Session.Translate.GetText("SHOWALL")
        saveToExcel.ToolTipText = SharedSession.Session.Translate.GetText("USERSSAVETOEXCEL")

        ColMax.Text = SharedSession.Session.Translate.GetText("MAX_APPR")

        txtSearchBox.Text = SharedSession.Session.Translate.GetText("SEARCH_USER_PLACEHOLDER")
    End Sub

    Private Sub btnAdduser_Click(sender As Object, e As EventArgs)
        Add()
    End Sub

    Private Sub txtUserName_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then Add()
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim frm As New frmAdduser()
        frm.Initialize()

        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Reloads with LoadAll True whether or not the toggle is set. _LoadAllUsers itself is
            ' unchanged, so the next refresh follows the toggle again.
            Loadusers(True)

            ' The new user is opened in the full edit form for further settings.
            If frm.User IsNot Nothing Then
                Dim uf As New frmUser()
                uf.Initialize(frm.User)
                uf.ShowDialog()
                uf.Dispose()
            End If
        End If
        frm.Dispose()
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Edit()
    End Sub

    Private Sub btnShowallusers_Click(sender As Object, e As EventArgs) Handles btnShowallusers.Click
        ' The check state is flipped in code, which keeps it in step with _LoadAllUsers.
        If btnShowallusers.Checked Then
            _LoadAllUsers = False
            btnShowallusers.Checked = False
        Else
            _LoadAllUsers = True
            btnShowallusers.Checked = True
        End If
        Loadusers(_LoadAllUsers)
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        ' Clearing the cache makes the reload read users from the store again.
        SharedSession.Session.Users.ClearCache()
        Loadusers(_LoadAllUsers)
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles saveToExcel.Click
        Dim grid As DataGridView = New DataGridView
        ' Headers are copied by index, and each row's sub item texts fill a grid row in the same
        ' order. Values in the hidden ColMax column are still exported.
        grid.Columns.Add("_Name", lw.Columns(0).Text)
        grid.Columns.Add("_login", lw.Columns(1).Text)
        grid.Columns.Add("_Max_Amount", lw.Columns(2).Text)
        grid.Columns.Add("_Status", lw.Columns(3).Text)
        grid.Columns.Add("_Flow", lw.Columns(4).Text)
        grid.Columns.Add("_Groups", lw.Columns(5).Text)

        For Each row As ListViewItem In lw.Items
            grid.Rows.Add(row.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(n) n.Text).ToArray)
        Next

        Try
            If Not System.IO.Directory.Exists(Application.UserAppDataPath & "\excelfiles\") Then System.IO.Directory.CreateDirectory(Application.UserAppDataPath & "\excelfiles\")
            ' Each export gets a new GUID file name, so earlier files are not overwritten;
            ' Process.Start opens it with the associated program.
            Dim fF As String = Application.UserAppDataPath & "\excelfiles\" & Guid.NewGuid().ToString() & ".xls"

            If Exporter.DataGridViewToXLS(grid, fF) Then
                Process.Start(fF)
            Else
                MessageBox.Show(SharedSession.Session.Translate.GetText("ERR_EXPORT"), SharedSession.Session.Translate.GetText("EXPORT_XLS"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ' Any failure, including directory creation, is passed to the session's exception
            ' reporter without a message box.
            SharedSession.Session.Exceptions.Report("ctrlList.btnSave_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub txtSearchBox_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Searching happens only on Enter and keeps the current show-all setting.
            Loadusers(_LoadAllUsers, Filter:=txtSearchBox.Text)
        End If
    End Sub

    Private Sub txtSearchBox_Enter(sender As Object, e As EventArgs) Handles txtSearchBox.Enter
        ' Entering the box clears the placeholder and any earlier search text; Leave puts the
        ' placeholder back when the box is left empty.
        txtSearchBox.Text = ""
    End Sub

    Private Sub txtSearchBox_Leave(sender As Object, e As EventArgs) Handles txtSearchBox.Leave
        If String.IsNullOrEmpty(txtSearchBox.Text) Then
            txtSearchBox.Text = SharedSession.Session.Translate.GetText("SEARCH_USER_PLACEHOLDER")
        End If
    End Sub
End Class
