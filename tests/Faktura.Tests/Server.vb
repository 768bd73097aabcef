Imports System.IO
Imports System.Net
Imports Syveza

''' <summary>
''' The server stand-in on a free loopback port with fresh seed data, and the shared session signed
''' in to the invoice company 10001 as 010's company selection does. One for the whole test run.
''' </summary>
Public Class Server
    Implements IDisposable

    Public Shared ReadOnly Instance As New Server()
    Public ReadOnly Url As String
    Public ReadOnly Errors As New List(Of String)
    Private ReadOnly _process As Process
    Private ReadOnly _data As String = Path.Combine(Path.GetTempPath(), "faktura-tests-" & Guid.NewGuid.ToString("N"))

    Private Sub New()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(dir, "stubs", "BFOnlineServer"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Dim start As New ProcessStartInfo("dotnet", """" & Path.Combine(dir, "stubs", "BFOnlineServer", "bin", "Debug", "net10.0", "BFOnlineServer.dll") & """ --urls " & Url) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        start.EnvironmentVariables("BFONLINE_DATA") = _data
        _process = Process.Start(start)
        AddHandler _process.OutputDataReceived, Sub(s, e) Return
        AddHandler _process.ErrorDataReceived, Sub(s, e) Return
        _process.BeginOutputReadLine()
        _process.BeginErrorReadLine()
        Dim until = DateTime.Now.AddSeconds(60)
        Do
            Try
                Using c As New WebClient()
                    c.DownloadString(Url & "/api/user/ping")
                End Using
                Exit Do
            Catch ex As WebException When DateTime.Now < until AndAlso Not _process.HasExited
                Threading.Thread.Sleep(200)
            End Try
        Loop
        ' The runner unloads the test domain without a process exit there.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub(s, e) Dispose()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub(s, e) Dispose()
        AddHandler SharedSession.Session.Exceptions.onError, Sub(m, ex) Errors.Add(m)
        SignIn()
    End Sub

    ''' <summary>Logs in and opens the company, as after a logout (ClearAllCache).</summary>
    Public Sub SignIn()
        Dim s = SharedSession.Session
        s.UseApiCalls = True
        s.ApiClient.ApiUrl = Url
        s.Databases.ApiUrl = Url
        If Not s.ApiClient.ValidateUserLogin("<SYSTEM_USER>", "<SYSTEM_USER_PASSWORD>", "anna@nordlys.example", "Anna-2024!", "BatchFlow", True, "") Then Throw New InvalidOperationException("login")
        Dim user = s.Users.GetByLogin("anna@nordlys.example")
        If Not s.ApiClient.ValidateCompanyLogin("10001") Then Throw New InvalidOperationException("company login")
        s.Invoices.CurrentDatabase = s.Invoices.GetDatabase("10001")
        s.Configuration.ClearCache()
        s.Translate.Language = ""
        s.Translate.Language = "UK"
        Dim cu = s.Users.GetCompanyUserById(user.Id)
        cu.UserInfo = user
        s.Users.CurrentUser = cu
        s.Configuration.Check()
        s.Configuration.DatabaseType = DatabaseType.INVOICES
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Not _process.HasExited Then
                _process.Kill()
                _process.WaitForExit()
            End If
        Catch ex As InvalidOperationException
        End Try
        ' The client's connections to the server close now; their timers settle before the domain's
        ' threads stop (Mono hangs unloading a domain while its timer thread reorders timers).
        Threading.Thread.Sleep(250)
        Try
            Directory.Delete(_data, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
