Imports System.IO
Imports System.Net
Imports System.Xml.Serialization

''' <summary>
''' A stand-in for the web API on 127.0.0.1 for the VB tests: /token answers a token,
''' Document/ExecuteDB and ExecuteServerDB answer the DataSet set for the procedure (none: a DataSet
''' without tables), every request fails with FailWith while it is set, and every request body is kept.
''' </summary>
Public Class FakeApi
    Public Shared ReadOnly Instance As New FakeApi()
    Public ReadOnly Url As String
    Public ReadOnly Bodies As New List(Of String)
    Public ReadOnly Answers As New Dictionary(Of String, DataSet)(StringComparer.OrdinalIgnoreCase)
    Public FailWith As HttpStatusCode = 0
    Private ReadOnly _listener As New HttpListener()

    Private Sub New()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        _listener.Prefixes.Add(Url)
        _listener.Start()
        Threading.Tasks.Task.Run(AddressOf Serve)
    End Sub

    Private Sub Serve()
        While _listener.IsListening
            Dim ctx = _listener.GetContext()
            Dim body = New StreamReader(ctx.Request.InputStream).ReadToEnd()
            SyncLock Bodies
                Bodies.Add(body)
            End SyncLock
            Dim answer = ""
            Dim path = ctx.Request.Url.AbsolutePath
            If FailWith <> 0 Then
                ctx.Response.StatusCode = FailWith
            ElseIf path.EndsWith("/token") Then
                answer = "{""access_token"":""t"",""token_type"":""bearer"",""userLogin"":""tester""}"
            ElseIf path.EndsWith("/Document/ExecuteDB") OrElse path.EndsWith("/Document/ExecuteServerDB") Then
                Dim ds As DataSet = Nothing
                If Not Answers.TryGetValue(Newtonsoft.Json.Linq.JObject.Parse(body)("SpName").ToString, ds) Then ds = New DataSet("EMPTY")
                Dim w As New StringWriter()
                Call New XmlSerializer(GetType(DataSet)).Serialize(w, ds)
                answer = w.ToString
            Else
                ctx.Response.StatusCode = 404
            End If
            Dim bytes = Text.Encoding.UTF8.GetBytes(answer)
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        End While
    End Sub

    ''' <summary>The requests made for this procedure.</summary>
    Public Function Calls(spName As String) As List(Of Newtonsoft.Json.Linq.JObject)
        SyncLock Bodies
            Return Bodies.Where(Function(b) b.Contains("""SpName"":""" & spName & """")).Select(Function(b) Newtonsoft.Json.Linq.JObject.Parse(b)).ToList()
        End SyncLock
    End Function

    ''' <summary>A one-table DataSet with the given columns and rows.</summary>
    Public Shared Function Table(columns As String(), ParamArray rows As Object()()) As DataSet
        Dim ds As New DataSet("Result")
        Dim t = ds.Tables.Add("Table")
        For Each c In columns
            t.Columns.Add(c)
        Next
        For Each r In rows
            t.Rows.Add(r)
        Next
        Return ds
    End Function

    ''' <summary>Signs the shared session in at the fake API, as the company login does.</summary>
    Public Shared Function SignIn() As Session
        Dim s = SharedSession.Session
        s.UseApiCalls = True
        s.Invoices.CurrentDatabase = New Entities.ServerDatabase("S1", "Test", "", "", "", "INVOICE", s)
        s.Users.CurrentUser = New BFOnline.Library.DTO.CompanyUser With {.Id = Guid.NewGuid, .UserLogin = "tester",
            .UserInfo = New BFOnline.Library.DTO.User With {.Login = "tester", .Name = "Tester"}}
        Call New Entities.Database(s).Userlogin4("S1", "tester", "pw", Instance.Url)
        Return s
    End Function
End Class
