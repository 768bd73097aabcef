Imports Syveza.BFOnline.Controls

Public Class ControlsTests
    ''' <summary>
    ''' One shared fake API records calls by procedure name and answers with the tables set in
    ''' Answers.
    ''' </summary>
    Private ReadOnly Api As FakeApi = FakeApi.Instance

    Public Sub New()
        ' Each test starts with no canned answers.
        Api.Answers.Clear()
    End Sub

    ''' <summary>Shows the control on a form, so that its events fire as on screen.</summary>
    Private Shared Function Host(c As Control) As Form
        ' Showing the form creates the handles and lets pending events run before the test
        ' continues.
        Dim f As New Form With {.ShowInTaskbar = False}
        f.Controls.Add(c)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub GlobalUserOptionsLoadTheHistoryWhenItsTabIsChosenAndOnlyOnce()
        Dim s = FakeApi.SignIn()
        Dim user As New Entities.GlobalUser With {.Id = Guid.NewGuid, .Login = "global"}
        s.GlobalUsers.Current = user
        ' Canned table returned when the control asks for this procedure.
        Api.Answers("p_GlobalUser_GetLog") = FakeApi.Table({"Created", "Event"}, {"2024-01-02", "Login"})
        Dim c As New ctrlGlobalsUserOptions
        Using Host(c)
            c.TabControl1.SelectedTab = c.TabMappings
            Application.DoEvents()
            ' Opening another tab must not fetch the history.
            Assert.Empty(Api.Calls("p_GlobalUser_GetLog"))

            c.TabControl1.SelectedTab = c.tabHistory
            Application.DoEvents()
            Assert.Equal(1, CType(c.dg.DataSource, DataTable).Rows.Count)
            ' The first visit to the history tab loads it once, passing the current user's Id as
            ' the first parameter.
            Assert.Equal(user.Id.ToString, Api.Calls("p_GlobalUser_GetLog").Single()("Parameters")(0)("Value").ToString)

            c.TabControl1.SelectedTab = c.TabGeneral
            c.TabControl1.SelectedTab = c.tabHistory
            Application.DoEvents()
            ' Leaving the tab and coming back must not fetch the history again.
            Assert.Single(Api.Calls("p_GlobalUser_GetLog"))
        End Using
    End Sub

    <Fact>
    Public Sub DeclineNoteMustReachTheConfiguredLengthWhenItIsMandatory()
        Dim s = FakeApi.SignIn()
        ' The minimum length of 5 is read from configuration after its cache is cleared.
        Api.Answers("p_Getconfiguration") = FakeApi.Table({"keyname", "keyvalue"}, {"Declinenote_MinimumLength", "5"})
        s.Configuration.ClearCache()
        Dim c As New ctrlDeclineNote
        Using Host(c)
            c.Initialize(Guid.NewGuid, DeclineNoteDisplayMode.DisplayMandatory)
            ' Spaces are trimmed before counting: "  abc   " counts 3 of 5, so Ok stays disabled.
            c.txtMessage.Text = "  abc   "
            Assert.False(c.btnOk.Enabled)
            Assert.Equal("3/5", c.Label_Count.Text)
            c.txtMessage.Text = "abcde"
            Assert.True(c.btnOk.Enabled)

            ' The same control, initialized again in optional mode, accepts an empty note.
            c.Initialize(Guid.NewGuid, DeclineNoteDisplayMode.DisplayOptional)
            c.txtMessage.Text = ""
            Assert.True(c.btnOk.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub UserEditorSavesTheEditedFieldsAndCloses()
        Dim s = FakeApi.SignIn()
        Dim user As New Entities.User(s) With {.Id = Guid.NewGuid, .login = "anna", .DisplayName = "Anna", .Enabled = True}
        Dim groups = FakeApi.Table({"Name", "description"})
        groups.Tables(0).Columns.Add("Id", GetType(Guid))
        groups.Tables(0).Rows.Add("Sales", "", Guid.NewGuid)
        ' The group list the editor loads has a Guid Id column.
        Api.Answers("p_UserGroups_Get") = groups
        Dim frm As New frmUser
        Dim closed As Boolean = False
        AddHandler frm.FormClosed, Sub() closed = True
        Assert.True(frm.Initialize(user))
        frm.Show()
        Application.DoEvents()

        frm.ctUser.txtDisplayName.Text = "Anna Berg"
        ' The window title follows the display name as it is typed.
        Assert.Equal("Anna Berg", frm.Text)
        frm.ctUser.btnSave.PerformClick()

        ' The last save call must carry @displayname with the edited value, and the form must have
        ' closed.
        Dim saved = Api.Calls("p_Users_Save10").Last()
        Assert.Contains(saved("Parameters"), Function(p) p("parameterName").ToString = "@displayname" AndAlso p("Value").ToString = "Anna Berg")
        Assert.True(closed)
    End Sub

    <Fact>
    Public Sub ListShowsTheActionsTheFolderAllowsAndRelatesOnlySeveralSelectedRows()
        Dim s = FakeApi.SignIn()
        Dim folder = Guid.NewGuid
        Dim permissions = FakeApi.Table({"KeyValue"})
        For Each c In {"SecurityCreate", "SecurityDelete", "SecurityExecute", "SecurityRead", "SecurityWrite"}
            permissions.Tables(0).Columns.Add(c, GetType(Integer))
        Next
        permissions.Tables(0).Columns.Add("ObjectId", GetType(Guid))
        ' Columns run Create, Delete, Execute, Read, Write. These rows give ACCEPT and DELETE
        ' Execute and Read on the folder.
        permissions.Tables(0).Rows.Add("ACCEPT", 0, 0, 1, 1, 0, folder)
        permissions.Tables(0).Rows.Add("DELETE", 0, 0, 1, 1, 0, folder)
        Api.Answers("p_GetUserPermissions") = permissions
        s.AccessControl.ClearCache()
        Dim rows = FakeApi.Table({"DocId"})
        rows.Tables(0).Columns.Add("Id", GetType(Guid))
        For i = 1 To 3
            rows.Tables(0).Rows.Add(i.ToString, Guid.NewGuid)
        Next
        Api.Answers("p_GetListByQuery") = rows
        Dim menu = FakeApi.Table({"x"})
        menu.Tables(0).Columns.Add("id", GetType(Guid))
        Dim item As New Entities.TreeMenuItem(menu.Tables(0).Rows.Add("", folder), s)

        Dim list As New ctrlDataList
        Using Host(list)
            list.Initialize()
            ' The click loads the folder's list and sets the toolbar from the folder's
            ' permissions: approve and delete are shown, decline and paid are not.
            s.Invoices.TreeMenuClick(item)
            Application.DoEvents()
            Assert.True(list.btnApprove.Available)
            Assert.True(list.ctxBtnApprove.Available)
            Assert.True(list.btnDelete.Available)
            Assert.False(list.btnDecline.Available)
            Assert.False(list.btnPayed.Available)

            Dim grid = list.docList.Grid
            grid.Rows(0).Selected = True
            Application.DoEvents()
            ' With one row selected, Relate stays hidden while Mail is enabled. A second selected
            ' row makes Relate and Cancel Relations available.
            Assert.False(list.btnRelate.Available)
            Assert.True(list.ToolStripButton_Mail.Enabled)
            grid.Rows(1).Selected = True
            Application.DoEvents()
            Assert.True(list.btnRelate.Available)
            Assert.True(list.btnCancelRelations.Available)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingListInitializedAgainAfterTheCacheIsClearedFollowsTheSessionsEventsAgain()
        Dim s = FakeApi.SignIn()
        Dim c As New ctrlCustomList_Discontinued
        Using Host(c)
            c.Initialize(Nothing, Guid.Empty, 0)
            s.Invoices.ClearAllCache()
            ' Initializing again after the cache is cleared must hook the new session's events, so
            ' DisplayNoDocument clears the label.
            c.Initialize(Nothing, Guid.Empty, 0)
            c.lblAcctotal.Text = "Accounted: 100.00"
            s.Invoices.DisplayNoDocument()
            Assert.Equal("", c.lblAcctotal.Text)
            ' Clearing again leaves the shared session without the control's handlers.
            s.Invoices.ClearAllCache()
        End Using
    End Sub

    <Fact>
    Public Sub AFormulaTypedInTheAccountingListWorksEqualOperatorsLeftToRight()
        ' Calculate is private and static, so it is called by reflection.
        Dim calculate = GetType(ctrlCustomList_Discontinued).GetMethod("Calculate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        ' Equal-rank operators apply left to right: 10-2 is 8, plus 3 is 11; grouped from the
        ' right it would be 5.
        Assert.Equal("11", calculate.Invoke(Nothing, {"10-2+3"}))
        ' 8/2 is 4, times 2 is 8; grouped from the right it would be 2.
        Assert.Equal("8", calculate.Invoke(Nothing, {"8/2*2"}))
    End Sub
End Class
