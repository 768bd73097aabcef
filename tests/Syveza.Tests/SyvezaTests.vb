Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports Syveza.BFOnline.Library.Enums

Public Class SyvezaTests
    ''' <summary>
    ''' Every test gets the same FakeApi object, so the failure code and canned answers one test
    ''' sets would carry into the next unless the constructor resets them.
    ''' </summary>
    Private ReadOnly Api As FakeApi = FakeApi.Instance

    Public Sub New()
        ' Invariant culture keeps numbers, dates and Guids turned into text the same on every
        ' machine the tests run on.
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Api.FailWith = 0
        Api.Answers.Clear()
    End Sub

    ''' <summary>A fresh, empty user data folder for the shared session.</summary>
    Private Shared Function NewAppDataFolder() As String
        ' A new Guid names the folder, so each call gets an empty one; pointing
        ' LocalUserAppDataPath at it makes the session keep rememberMe.txt there.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)).FullName
        SharedSession.Session.Documents.LocalUserAppDataPath = folder
        Return folder
    End Function

    <Fact>
    Public Sub ExecuteSpSendsTheSqlParametersAsTheExecuteDbRequest()
        Dim s = FakeApi.SignIn()
        Dim id = Guid.NewGuid
        ' Answers are keyed by procedure name; this one is a table with a Name column and one row,
        ' Alpha.
        Api.Answers("p_Test_Get") = FakeApi.Table({"Name"}, {"Alpha"})

        Dim ds = s.Invoices.ExecuteSp("p_Test_Get", {New SqlParameter("@Id", SqlDbType.UniqueIdentifier) With {.Value = id},
                                                   New SqlParameter("@Name", SqlDbType.NVarChar) With {.Value = "x"}})

        ' The constructor does not clear Calls, so earlier requests for the same procedure may be
        ' recorded; the last one is this test's.
        Dim req = Api.Calls("p_Test_Get").Last()
        Assert.Equal("p_Test_Get", req("SpName").ToString)
        ' Each parameter is sent with parameterName, sqlDbType as its enum's integer value, and
        ' Value, checked here as text.
        Assert.Equal("@Id", req("Parameters")(0)("parameterName").ToString)
        Assert.Equal(CInt(SqlDbType.UniqueIdentifier), CInt(req("Parameters")(0)("sqlDbType")))
        Assert.Equal(id.ToString, req("Parameters")(0)("Value").ToString)
        Assert.Equal("x", req("Parameters")(1)("Value").ToString)
        Assert.Equal("Alpha", ds.Tables(0).Rows(0)("Name"))
    End Sub

    <Fact>
    Public Sub ExecuteSpGivesAnEmptyDataSetWhenTheServerFails()
        Dim s = FakeApi.SignIn()
        Api.FailWith = Net.HttpStatusCode.InternalServerError
        ' Nothing is cast to SqlParameter() so the call binds to the array form; a failing server
        ' yields a DataSet with zero tables instead of an exception.
        Assert.Equal(0, s.Invoices.ExecuteSp("p_Test_Get", CType(Nothing, SqlParameter())).Tables.Count)
    End Sub

    ''' <summary>A user is read by login, by id, and by login and password.</summary>
    <Fact>
    Public Sub AUserIsReadByLoginByIdAndByLoginAndPassword()
        FakeApi.SignIn()
        Dim id = Guid.NewGuid
        Dim users = FakeApi.Table({"UserLogin", "Password", "email", "Displayname", "Enabled", "maxapprove", "nextapprove", "Accesslevel", "languagekey", "Phone", "Description", "CurrencyCode"},
                                  {"anna", "pw", "anna@nordlys.example", "Anna Holm", "True", "5000", Nothing, "1", "DK", Nothing, Nothing, "DKK"})
        ' The id column is added as a Guid column after the table is built, and its row is given
        ' the test's id, which each constructor must read back.
        users.Tables(0).Columns.Add("id", GetType(Guid))
        users.Tables(0).Rows(0)("id") = id
        ' All three procedures return the same table, so the three ways of reading the user must
        ' give the same id, name and language.
        For Each sp In {"p_GetUserByLogin", "p_GetUserById", "p_GetUserByLoginAndPwd"}
            Api.Answers(sp) = users
        Next

        For Each user In {New Entities.Old_User("anna"), New Entities.Old_User(id), New Entities.Old_User("anna", "pw")}
            Assert.Equal({id.ToString, "Anna Holm", "DK"}, {user.Id.ToString, user.DisplayName, user.LanguageKey})
        Next
    End Sub

    ''' <summary>Adding a user to an active flow sends the add procedure with the flow, the user and the position.</summary>
    <Fact>
    Public Sub AddingAUserToAnActiveFlowSendsTheAddProcedure()
        Dim s = FakeApi.SignIn()
        Dim flow = Guid.NewGuid, user = Guid.NewGuid
        s.Flow.AddUserToActiveFlow(flow, user, 2)

        ' Requests from other tests stay in Calls, so the one sent for this test's flow is picked;
        ' its parameters come in the order flow, user, position.
        Dim req = Api.Calls("p_ActiveFlowUser_Add").Single(Function(r) r("Parameters")(0)("Value").ToString = flow.ToString)
        Assert.Equal({user.ToString, "2"}, {req("Parameters")(1)("Value").ToString, req("Parameters")(2)("Value").ToString})
    End Sub

    ''' <summary>Send logfile (main menu) with logging off, as it is by default, sends nothing and throws nothing.</summary>
    <Fact>
    Public Sub SendingTheLogFileWithLoggingOffDoesNothing()
        Dim s = FakeApi.SignIn()
        s.Logging.SendLogFile()
        Assert.Equal("", s.Logging.LogFile)
    End Sub

    <Fact>
    Public Sub RememberMeValuesAreStoredProtectedAndReadBack()
        Dim s = SharedSession.Session
        Dim folder = NewAppDataFolder()

        Assert.False(s.Configuration.GetRememberMeInfo().Active)
        s.Configuration.SaveRememberMeInfo(New BFOnline.Library.DTO.RememberMeInfo With {.Active = True, .UserName = "anna", .Password = "s3cret"})
        ' The password's text must not appear in the file.
        Assert.DoesNotContain("s3cret", File.ReadAllText(Path.Combine(folder, "rememberMe.txt")))
        Dim info = s.Configuration.GetRememberMeInfo()
        Assert.True(info.Active)
        Assert.Equal("anna", info.UserName)
        Assert.Equal("s3cret", info.Password)

        ' The file is written by hand with three lines: the active flag, the user name and the
        ' password; "maybe" reads as not active, and the plain password is returned as it stands.
        File.WriteAllLines(Path.Combine(folder, "rememberMe.txt"), {"maybe", "anna", "plain"})
        info = s.Configuration.GetRememberMeInfo()
        Assert.False(info.Active)
        Assert.Equal("plain", info.Password)
    End Sub

    <Fact>
    Public Sub ANewAccountingTemplateSavedAfterTheCacheIsClearedIsStored()
        Using srv As New Server
            Dim s = srv.SignIn(Server.Anna, Server.AnnaPassword)
            ' Clearing before the save makes it run on an empty cache; clearing again makes the
            ' read go to the server.
            s.AccountingTemplates.ClearCache()
            s.AccountingTemplates.Save(New Entities.AccountingTemplate(s) With {.Name = "Office rent", .CreditorNumber = "5001", .Amount = 1200})
            s.AccountingTemplates.ClearCache()
            Assert.Equal(1200.0, s.AccountingTemplates.GetByName("Office rent").Amount)
            Assert.Empty(srv.Errors)
        End Using
    End Sub

    <Fact>
    Public Sub ASettingWrittenFirstAfterTheCacheIsClearedLeavesTheOthersReadable()
        Using srv As New Server
            Dim s = srv.SignIn(Server.Anna, Server.AnnaPassword)
            ' Clearing first makes this setting the first one written on an empty cache; DBTYPE
            ' must still read as seeded afterwards.
            s.Configuration.ClearCache()
            s.Configuration.HideTrafficLights = True
            Assert.Equal("INVOICE", s.Configuration.GetKeyValue("DBTYPE"))
            Assert.Empty(srv.Errors)
        End Using
    End Sub

    ''' <summary>A task deleted from a job's task list stays deleted when the list is read again.</summary>
    <Fact>
    Public Sub ATaskDeletedFromAJobsTaskListStaysDeleted()
        Using srv As New Server
            Dim s = srv.SignIn(Server.Anna, Server.AnnaPassword)
            Dim tasks As New Entities.TaskList(s) With {.JobId = New Guid("acacacac-0000-0000-0000-000000000011")}
            ' The seeded job has exactly one task; Items() is called again after the delete to
            ' read the list anew.
            tasks.Delete(tasks.Items().Single())
            Assert.Empty(tasks.Items())
            Assert.Empty(srv.Errors)
        End Using
    End Sub

    ''' <summary>A flow accepted with auto export on marks the flow's invoice ready for export.</summary>
    <Fact>
    Public Sub AFlowAcceptedWithAutoExportOnMarksItsInvoiceReadyForExport()
        Using srv As New Server
            Dim s = srv.SignIn(Server.Anna, Server.AnnaPassword)
            ' Auto export is switched on before the status change, so accepting flow …1001 must
            ' move invoice …1001 to ExportReady.
            s.Configuration.SetKeyValue("AutoExportOnFlowAccepted", "1")
            s.Flow.SetFlowStatus(New Guid("99999999-0000-0000-0000-000000001001"), FlowStatus.FlowAccepted, False)
            Assert.Equal(FlowStatus.ExportReady, CType(s.Invoices.GetItemRow(New Guid("88888888-0000-0000-0000-000000001001"))("FlowStatus"), FlowStatus))
            Assert.Empty(srv.Errors)
        End Using
    End Sub
End Class
