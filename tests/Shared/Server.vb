Imports System.IO
Imports System.Net
Imports Syveza

''' <summary>
''' The server stand-in (stubs/BFOnlineServer) on a free loopback port with fresh seed data, and the
''' program's shared session signed in to it the way the login and company selection forms do.
''' Disposing logs out, clears the session and stops the server.
''' </summary>
Public NotInheritable Class Server
    Implements IDisposable

    Public Const Anna As String = "anna@nordlys.example", AnnaPassword As String = "Anna-2024!"
    Public Const Bo As String = "bo@nordlys.example", BoPassword As String = "Bo-2024!"
    Private ReadOnly _process As Process
    Private ReadOnly _data As String = Path.Combine(Path.GetTempPath(), "bfonline-tests-" & Guid.NewGuid.ToString("N"))
    ''' <summary>The stand-in's data folder.</summary>
    Public ReadOnly Property DataFolder As String = _data
    Public ReadOnly Url As String
    ''' <summary>What the program reported through Exceptions.Report while signed in.</summary>
    Public ReadOnly Errors As New List(Of String)

    Public Sub New()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Url = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim dir As String = Path.GetDirectoryName(GetType(Server).Assembly.Location)
        While Not Directory.Exists(Path.Combine(dir, "stubs", "BFOnlineServer"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Dim dll = Path.Combine(dir, "stubs", "BFOnlineServer", "bin", "Debug", "net10.0", "BFOnlineServer.dll")
        Dim start As New ProcessStartInfo("dotnet", """" & dll & """ --urls " & Url) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        start.EnvironmentVariables("BFONLINE_DATA") = _data
        _process = Process.Start(start)
        _process.BeginOutputReadLine()
        _process.BeginErrorReadLine()
        Dim until = Date.Now.AddSeconds(60)
        Do
            Try
                Using client As New WebClient()
                    client.DownloadString(Url & "/api/user/ping")
                End Using
                Exit Do
            Catch ex As WebException When Date.Now < until AndAlso Not _process.HasExited
                Threading.Thread.Sleep(200)
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Logs the user in and opens the company: the API address from bfonlineserver.txt, the user
    ''' token, the company token, the company's database, its user and configuration.
    ''' </summary>
    Public Function SignIn(login As String, password As String, Optional serial As String = "10001") As Session
        Dim s = SharedSession.Session
        ' A session starts logged out, as 010 leaves it: nothing cached (rights, folders) from a test before.
        s.Invoices.ClearAllCache()
        s.UseApiCalls = False
        s.Documents.LocalUserAppDataPath = Path.Combine(_data, "app")
        Directory.CreateDirectory(s.Documents.LocalUserAppDataPath)
        File.WriteAllText(Path.Combine(s.Documents.LocalUserAppDataPath, "bfonlineserver.txt"), Url & vbCrLf & "1")
        s.ApiClient.ApiUrl = s.Configuration.GetConnectionString()
        s.Configuration.ClearCache()
        If Not s.ApiClient.ValidateUserLogin("<SYSTEM_USER>", "<SYSTEM_USER_PASSWORD>", login, password, "BatchFlow", True, "") Then Throw New InvalidOperationException("login failed")
        Dim user = s.Users.GetByLogin(login)
        If Not s.ApiClient.ValidateCompanyLogin(serial) Then Throw New InvalidOperationException("company login failed")
        s.Invoices.CurrentDatabase = s.Invoices.GetDatabase(serial)
        s.Configuration.ClearCache()
        s.Translate.Language = ""
        s.Translate.Language = user.LanguageKey
        s.Users.CurrentUser = s.Users.GetCompanyUserById(user.Id)
        s.Users.CurrentUser.UserInfo = user
        s.Configuration.Check()
        ' The user settings (the start folder among them) are kept for one login: a test's user starts with the fresh server's.
        s.UserSettings.LoadSettings(New Global.Syveza.BFOnline.Library.DTO.CompanyUser With {.UserLogin = "-"})
        s.Configuration.DatabaseType = DatabaseType.INVOICES
        s.Exceptions.SuppressErrors = False
        RemoveHandler s.Exceptions.onError, AddressOf Reported
        AddHandler s.Exceptions.onError, AddressOf Reported
        Return s
    End Function

    Private Sub Reported(message As String, ex As Exception)
        Errors.Add(message)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim s = SharedSession.Session
        RemoveHandler s.Exceptions.onError, AddressOf Reported
        s.Invoices.Logout()
        s.Invoices.ClearAllCache()
        Try
            If Not _process.HasExited Then
                _process.Kill()
                _process.WaitForExit()
            End If
        Catch ex As InvalidOperationException
        End Try
        _process.Dispose()
        Try
            Directory.Delete(_data, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
