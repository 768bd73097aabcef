' Lists user groups in a grid with a name and description search, and lets the user add, edit and
' delete them through the shared session's access-control service. Initialize must be called
' first: it reads the configured admin and payment group ids and whether they apply, then fills
' the grid and sets translated captions. Entering a grid row loads the matching group into _Group,
' which the edit and delete actions then act on. Every add, edit and delete ends by rebuilding the
' grid from the service through LoadGroups.
Imports Syveza.BatchFlow4.Controls.AdminLog
Imports SyveZa.BatchFlow4.Controls.AdminLog.Forms
Imports Syveza.Entities

Public Class ctrlUsergroups

    ''' <summary>
    ''' Holds the one-table DataSet bound to the grid; a new one replaces it on every LoadGroups
    ''' call.
    ''' </summary>
    Dim ds As DataSet = Nothing
    ''' <summary>
    ''' Group of the row last entered in the grid, or Nothing when that row's id could not be
    ''' resolved or after a delete.
    ''' </summary>
    Dim _Group As Usergroup = Nothing

    ''' <summary>
    ''' When False, the two configured groups below are hidden from the list and the edit
    ''' restrictions on them are skipped.
    ''' </summary>
    Private _usesNF As Boolean = False
    ''' <summary>
    ''' Group id text from configuration, compared case-insensitively with each group's
    ''' Guid.ToString.
    ''' </summary>
    Private _nfAdminGroup As String
    Private _nfPaymentGroup As String

    Public Sub New()
        InitializeComponent()
        ' Mono lays a ToolStripTextBox out at its text's width (0 when empty): the designer's width is kept.
        txtSearchBox.Control.MinimumSize = New Size(138, 0)
        txtSearchBox.Control.MaximumSize = txtSearchBox.Control.MinimumSize
    End Sub

    ''' <summary>
    ''' Order matters: LoadGroups reads the flag and group ids that InitNovemberFirst sets.
    ''' </summary>
    Public Sub Initialize()
        InitNovemberFirst()
        LoadGroups()
        SetCaptions()
    End Sub
    Private Sub InitNovemberFirst()
        _usesNF = SharedSession.Session.Users.CustomerUsesNovemberFirst
        _nfAdminGroup = SharedSession.Session.Configuration.GetKeyValue("NovemberFirst_AdminGroup")
        _nfPaymentGroup = SharedSession.Session.Configuration.GetKeyValue("NovemberFirst_PaymentGroup")
    End Sub
    ''' <summary>
    ''' Rebuilds the table from the service on each call, sorted by name; a non-empty Filter keeps
    ''' groups whose name or description contains it ignoring case, so "adm" keeps a group named
    ''' "Admins".
    ''' </summary>
    Private Sub LoadGroups(Optional Filter As String = Nothing)
        CreateDS()

        Dim groups = SharedSession.Session.AccessControl.Usergroups.Groups().OrderBy(Function(g) g.Name).ToList
        If Not String.IsNullOrEmpty(Filter) Then _
        groups = groups.Where(Function(g) g.Name.ToLower.Contains(Filter.ToLower) Or g.Description.ToLower.Contains(Filter.ToLower)).OrderBy(Function(g) g.Name).ToList

        For Each Gr As Usergroup In groups
            ' Skips the two configured groups only when the feature is off; with it on, they are
            ' listed.
            If Not _usesNF And (Gr.Id.ToString.ToLower = _nfAdminGroup.ToLower Or Gr.Id.ToString.ToLower = _nfPaymentGroup.ToLower) Then
                Continue For
            End If

            'Заповнюю таблицю груп
            Dim dr As DataRow = ds.Tables(0).Rows.Add
            dr("Id") = Gr.Id
            dr("Name") = Gr.Name
            ' Stores the member count, not the members themselves.
            dr("Members") = Gr.Members.Count
            ' DataRow column lookup by name ignores case, so this fills the Description column.
            dr("description") = Gr.Description
        Next
        ' Mono's grid regenerates its columns when its handle is created; the handle is made before binding.
        Dim handle As IntPtr = dg.Handle
        dg.DataSource = ds.Tables(0)
        ' Id stays in the table, hidden, because dg_RowEnter reads it to find the group.
        dg.Columns("Id").Visible = False
        dg.Columns("Name").HeaderText = SharedSession.Session.Translate.GetText("NAME")
        dg.Columns("Members").HeaderText = SharedSession.Session.Translate.GetText("MEMBERS")
        dg.Columns("Description").HeaderText = SharedSession.Session.Translate.GetText("DESCRIPTION")
        ' Mono's grid shares the width among the visible Fill columns only on layout, not when a column is hidden.
        dg.PerformLayout()
    End Sub
    Private Sub SetCaptions()
        btnNew.Text = SharedSession.Session.Translate.GetText("ADD")
        btnEdit.Text = SharedSession.Session.Translate.GetText("EDIT")
        btnDelete.Text = SharedSession.Session.Translate.GetText("DELETE")
        Label1.Text = SharedSession.Session.Translate.GetText("NAME")
        Button1.Text = SharedSession.Session.Translate.GetText("SAVE")
        btnAdminLog.Text = SharedSession.Session.Translate.GetText("ADMIN_LOG")
        txtSearchBox.Text = SharedSession.Session.Translate.GetText("SEARCH_GROUP_PLACEHOLDER")
    End Sub
    Private Sub CreateDS()
        ds = New DataSet
        With ds.Tables.Add
            .Columns.Add("Id", GetType(Guid))
            .Columns.Add("Name", GetType(String))
            .Columns.Add("Description", GetType(String))
            .Columns.Add("Members", GetType(Integer))
        End With
    End Sub
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        AddGroup()
    End Sub
    Private Sub AddGroup()
        ' Toggles the add panel and keeps the button's checked state in step with it.
        If panel_Add.Visible Then
            panel_Add.Visible = False
            btnNew.Checked = False
        Else
            panel_Add.Visible = True
            txtNewGroup.Select()
            btnNew.Checked = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        AddGroup(txtNewGroup.Text)
    End Sub
    ''' <summary>
    ''' Adds the group with the text as typed, clears the box and reloads without a filter, so an
    ''' active search is dropped; focus returns to the box for the next name.
    ''' </summary>
    Private Sub AddGroup(Name As String)
        SharedSession.Session.AccessControl.Usergroups.Add(Name)

        txtNewGroup.Text = ""
        LoadGroups()
        txtNewGroup.Select()
    End Sub
    Private Sub dg_DoubleClick(sender As Object, e As EventArgs) Handles dg.DoubleClick
        EditGroup()
    End Sub
    Private Sub dg_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dg.RowEnter
        ' Any failure reading or resolving the id, such as a row with no Id value, leaves _Group
        ' Nothing, so edit and delete then do nothing.
        Try
            Dim id As Guid = CType(dg.Rows(e.RowIndex).Cells("Id").Value, Guid)
            _Group = SharedSession.Session.AccessControl.Usergroups.GetGroup(id)
        Catch ex As Exception
            _Group = Nothing
        End Try


    End Sub
    Private Sub EditGroup()
        If _Group Is Nothing Then Exit Sub
        ' The configured admin group can be edited only by one fixed login.
        If _usesNF And _Group.Id.ToString.ToLower = _nfAdminGroup.ToLower And Not SharedSession.Session.Users.CurrentUser.UserInfo.Login.ToLower = "syveza" Then
            MessageBox.Show(Me, SharedSession.Session.Translate.GetText("NOVEMBERFIRST_GROUP_ADMIN_NOACCESS"), SharedSession.Session.Translate.GetText("GROUP_NOACCESS"))
            Exit Sub
        End If

        ' The payment group needs membership of the admin group or that same fixed login; the
        ' configured admin id must parse as a Guid here.
        If _usesNF And _Group.Id.ToString.ToLower = _nfPaymentGroup.ToLower Then
            Dim adminGroupId As New Guid(_nfAdminGroup)
            If Not SharedSession.Session.ApiClient.UserIsMemberOfGroup(adminGroupId) And Not SharedSession.Session.Users.CurrentUser.UserInfo.Login.ToLower = "syveza" Then
                MessageBox.Show(Me, SharedSession.Session.Translate.GetText("NOVEMBERFIRST_GROUP_PAYMENT_NOACCESS"), SharedSession.Session.Translate.GetText("GROUP_NOACCESS"))
                Exit Sub
            End If
        End If

        Dim frm As New frmUserGroup
        frm.initialize(_Group)
        frm.ShowDialog(Me)

        ' Reloads after the modal dialog closes so edits show; the search filter is not kept.
        LoadGroups()
    End Sub
    Private Sub DeleteGroup()
        If _Group Is Nothing Then Exit Sub
        ' Two fixed group ids are never deleted; the method returns silently for them.
        If _Group.Id = New Guid("CD565D75-4F98-4004-80BB-5E5D1848BD9F") Then Exit Sub
        If _Group.Id = New Guid("44f50b74-e053-4276-8256-3e528b385560") Then Exit Sub

        If MessageBox.Show("Delete " & _Group.Name & "?", "Delete group", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            SharedSession.Session.AccessControl.Usergroups.Remove(_Group.Id)
            ' Cleared so a second click cannot act on the removed group.
            _Group = Nothing
            LoadGroups()
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        DeleteGroup()
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        EditGroup()
    End Sub

    Private Sub txtNewGroup_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNewGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            AddGroup(txtNewGroup.Text)
        End If
    End Sub

    Private Sub BtnAdminLog_Click(sender As Object, e As EventArgs) Handles btnAdminLog.Click
        Dim frm As New frmAdminLog
        ' Opens the log limited to group actions.
        frm.InitializeData(AdminLogActionType.Group)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clears the placeholder on focus; this also clears any search typed before.
    ''' </summary>
    Private Sub txtSearchBox_Enter(sender As Object, e As EventArgs) Handles txtSearchBox.Enter
        txtSearchBox.Text = ""
    End Sub

    Private Sub txtSearchBox_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Searching runs only on Enter; an empty box reloads all groups.
            LoadGroups(txtSearchBox.Text)
        End If
    End Sub

    Private Sub txtSearchBox_Leave(sender As Object, e As EventArgs) Handles txtSearchBox.Leave
        ' Restores the placeholder when the box is left empty; the shown list keeps the last
        ' search.
        If String.IsNullOrEmpty(txtSearchBox.Text) Then
            txtSearchBox.Text = SharedSession.Session.Translate.GetText("SEARCH_GROUP_PLACEHOLDER")
        End If
    End Sub
End Class
