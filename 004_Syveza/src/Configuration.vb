' Holds the client's runtime settings: a case-insensitive cache of database key/value pairs, a
' remembered login stored on disk, the API URL from a local server file, and the detected FTP
' connection mode. GetKeyValue and SetKeyValue share the _KeyValues cache. LoadKeys fills it from
' p_Getconfiguration whenever it is empty, and ClearCache empties it. GetConnectionString sets
' Databases.ApiUrl before calling GetApiUrl and GetConfiguration, which pick the API or the
' database depending on whether that URL is set. BaseFolder and its credentials only get database
' values once Check has pinged the server successfully. GetFTPMethod tries the stored FTP mode
' first, and DoTestFtpMethod records whichever mode works.
Imports EnterpriseDT.Net.Ftp
Imports System.Data.SqlClient
Imports System.Security.Cryptography

Public Class Configuration
    Private _DatabaseMode As DatabaseModeEnum = DatabaseModeEnum.Hosted
    ''' <summary>
    ''' Cache of configuration key to value, with keys stored upper-cased so that lookups ignore
    ''' case. An empty table means "not loaded yet" to both GetKeyValue and SetKeyValue.
    ''' </summary>
    Private _KeyValues As New Hashtable
    Public Event onConfigurationSet()
    Public Event onLostConnection()
    Private _DatabaseType As DatabaseType = DatabaseType.UNKNOWN
    Private _BaseFolder As String = String.Empty
    Private _BaseFolderUserName As String = String.Empty
    Private _BaseFolderPassword As String = String.Empty
    Private _FieldWindowOpasity As Double = 1
    Private _UseDateDelimiter As Boolean = False
    Private _DateDelimiterString As String = ""
    Private _ClientVersion As Int32 = 70
    Private _IgnoreErrors As Boolean = False
    Private _AutoUpdate As Boolean = True
    Private _DbConfigFileFolder As String = String.Empty
    ''' <summary>
    ''' Field initializers run before the constructor body, so _session is still Nothing at this
    ''' point. The constructor and ClearCache rebuild this object with the assigned session.
    ''' </summary>
    Public VisibleButtons As New Entities.VisibleButtons(_session)
    Private _HideTrafficLights As Boolean = False
    Private _DateFieldsAsText As Boolean = False
    Private _MaxUsers As Integer = 9000
    Private _session As Session
    Private _appVersion As System.Version

    ''' <summary>
    ''' Empties the key cache so that the next GetKeyValue reloads every key from the database. It
    ''' also resets the base folder settings that Check fills, but it leaves mode, type and flag
    ''' fields as they are.
    ''' </summary>
    Public Sub ClearCache()
        _KeyValues.Clear()
        _BaseFolder = String.Empty
        _BaseFolderUserName = String.Empty
        _BaseFolderPassword = String.Empty
        _FieldWindowOpasity = 1
        VisibleButtons = New Entities.VisibleButtons(_session)
    End Sub

    ''' <summary>
    ''' When an API URL is known, the key is fetched from the API and defaultValue is ignored.
    ''' defaultValue is returned only when the URL is empty. If the call throws, the error is
    ''' reported and an empty string is returned, not defaultValue.
    ''' </summary>
    Public Function GetConfiguration(ByVal keyName As String, defaultValue As String) As String
        Try
            If _session.Databases.ApiUrl.Length > 0 Then
                Return _session.ApiClient.GetConfigurationKeyValue(keyName, _session.Databases.ApiUrl)
            Else
                Return defaultValue
            End If
        Catch ex As Exception
            _session.Exceptions.Report("GetConfiguration):" & ex.Message, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' With an API URL set, the API is asked for its own "ApiUrl" key. Otherwise
    ''' p_Configuration_Get runs against the server database through the shared session and the
    ''' KeyValue column of the first row is returned. A result with no table or no row gives an
    ''' empty string.
    ''' </summary>
    Public Function GetApiUrl() As String
        Try
            If _session.Databases.ApiUrl.Length > 0 Then
                Return _session.ApiClient.GetConfigurationKeyValue("ApiUrl", _session.Databases.ApiUrl)
            Else
                Dim apiurl As New Entities.Database(SharedSession.Session)
                Dim dsapiurl As DataSet = apiurl.ExecuteSpServer("p_Configuration_Get", {New SqlParameter With {.DbType = DbType.String, .ParameterName = "@KeyName", .Value = "ApiUrl"}})
                If dsapiurl.Tables.Count = 0 Then Return ""
                If dsapiurl.Tables(0).Rows.Count = 0 Then Return ""
                Dim dr As DataRow = dsapiurl.Tables(0).Rows(0)
                Return dr("KeyValue").ToString
            End If
        Catch ex As Exception
            _session.Exceptions.Report("GetApiUrl):" & ex.Message, ex)
            Return ""
        End Try

    End Function

    Public Function SaveRememberMeInfo(ByRef rememberMe As Syveza.BFOnline.Library.DTO.RememberMeInfo) As Boolean
        Dim userInfoPath = IO.Path.Combine(_session.Documents.LocalUserAppDataPath, "rememberMe.txt")
        ' Writes exactly three lines: the Active flag as "True" or "False", the user name, and the
        ' password protected for the current Windows user. GetRememberMeInfo reads them back in
        ' that order.
        IO.File.WriteAllText(userInfoPath, rememberMe.Active & vbCrLf & rememberMe.UserName & vbCrLf & ProtectRememberMeValue(rememberMe.Password))
        Return True
    End Function

    ''' <summary>
    ''' Encrypts with Windows DPAPI in CurrentUser scope, so only the same Windows account can
    ''' decrypt it. The result is Base64 so that it fits on one text line. Null or empty input is
    ''' returned unchanged.
    ''' </summary>
    Private Shared Function ProtectRememberMeValue(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return value
        Dim plain As Byte() = System.Text.Encoding.UTF8.GetBytes(value)
        Return Convert.ToBase64String(ProtectedData.Protect(plain, Nothing, DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>
    ''' A third line that is not valid Base64, or that this Windows user cannot decrypt, comes back
    ''' exactly as stored instead of raising an error. The remembered password is then that raw
    ''' text.
    ''' </summary>
    Private Shared Function UnprotectRememberMeValue(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return value
        Try
            Dim plain As Byte() = ProtectedData.Unprotect(Convert.FromBase64String(value), Nothing, DataProtectionScope.CurrentUser)
            Return System.Text.Encoding.UTF8.GetString(plain)
        Catch ex As FormatException
            Return value
        Catch ex As CryptographicException
            Return value
        End Try
    End Function

    ''' <summary>
    ''' A missing file gives a default RememberMeInfo. Each of the three lines is read only if it
    ''' exists, so a file with a single line sets only Active. An Active line that is not "True" or
    ''' "False" becomes False.
    ''' </summary>
    Public Function GetRememberMeInfo() As Syveza.BFOnline.Library.DTO.RememberMeInfo
        Dim userInfoPath = IO.Path.Combine(_session.Documents.LocalUserAppDataPath, "rememberMe.txt")
        Dim myUserInfo As New Syveza.BFOnline.Library.DTO.RememberMeInfo
        If IO.File.Exists(userInfoPath) Then
            Dim Lines As String() = (IO.File.ReadAllLines(userInfoPath))
            If Lines.Length > 0 Then
                Try
                    myUserInfo.Active = Convert.ToBoolean(Lines(0))
                Catch ex As Exception
                    myUserInfo.Active = False
                End Try
            End If
            If Lines.Length > 1 Then
                Try
                    myUserInfo.UserName = (Lines(1))
                Catch ex As Exception
                    myUserInfo.UserName = ""
                End Try
            End If
            If Lines.Length > 2 Then
                Try
                    myUserInfo.Password = UnprotectRememberMeValue(Lines(2))
                Catch ex As Exception
                    myUserInfo.Password = ""
                End Try
            End If
        End If
        Return myUserInfo
    End Function
    ''' <summary>
    ''' Chooses the API URL from the local server file, updates Databases.ApiUrl and
    ''' MasterApiAllways, writes the file back and returns the URL. Any exception, including an
    ''' empty file that fails on Lines(0), returns DefaultApiUrl.
    ''' </summary>
    Public Function GetConnectionString() As String
        Dim MasterApiAllwaysKey As String = ""
        Dim UseLocalThenFail = True
        Try
            Dim userInfoPath = IO.Path.Combine(_session.Documents.LocalUserAppDataPath, "bfonlineserver.txt")
            If IO.File.Exists(userInfoPath) Then
                Dim Lines As String() = (IO.File.ReadAllLines(userInfoPath))
                Dim MasterApiurlFromKey As String
                If Lines(0).Contains("http") Then
                    _session.Databases.ApiUrl = Lines(0)
                    If Lines.Length > 1 Then
                        If Lines(1) = "1" Then
                            UseLocalThenFail = False
                        End If
                    End If
                    MasterApiurlFromKey = ""
                    ' ApiUrl is already non-empty here, so GetApiUrl and GetConfiguration both ask
                    ' the API and never query the database.
                    If UseLocalThenFail = True Then
                        'we see if there is an Apiurl key inside the database
                        MasterApiurlFromKey = Me.GetApiUrl
                        'we see if there is the AllwaysMasterApi key inside the database
                        MasterApiAllwaysKey = Me.GetConfiguration("AllwaysMasterApi", "0")
                    Else
                        ' Skipping the lookups forces MasterApiAllways on and leaves
                        ' MasterApiurlFromKey empty, so the file's URL is kept.
                        MasterApiAllwaysKey = "1"
                    End If

                    If MasterApiAllwaysKey = "1" Then
                        _session.Databases.MasterApiAllways = True
                    Else
                        _session.Databases.MasterApiAllways = False
                    End If
                    ' A URL stored under the ApiUrl key overrides the file's URL when it is
                    ' non-empty and different.
                    If MasterApiurlFromKey.Length > 0 And Not MasterApiurlFromKey = _session.Databases.ApiUrl Then
                        _session.Databases.ApiUrl = MasterApiurlFromKey
                    End If
                    ' The whole URL is lower-cased before the host substitution, so the path part
                    ' also ends up in lower case.
                    _session.Databases.ApiUrl = _session.Databases.ApiUrl.ToLower.Replace("oldinvoiceapi.example", "invoiceapi.example")
                    If _session.Databases.ApiUrl.Trim.Length = 0 Then
                        _session.Databases.ApiUrl = _session.Configuration.DefaultApiUrl
                    End If
                    IO.File.WriteAllText(IO.Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "bfonlineserver.txt"), "tcp://api.invoiceapi.example" & vbCrLf & vbCrLf & "8001" & vbCrLf & _session.Databases.ApiUrl, System.Text.Encoding.UTF8)
                    Return _session.Databases.ApiUrl
                End If

                ' Long format: connection string, server address, port, an optional API URL and an
                ' optional "1" flag. A fixed address literal in the first two lines is replaced
                ' with DefaultServerAddress. A non-numeric port line makes CInt throw, and the
                ' method falls back to DefaultApiUrl.
                _session.Databases.ConnectionString = Lines(0).Replace("203.0.113.10", Me.DefaultServerAddress)
                _session.Databases.ServerAddres = Lines(1).Replace("203.0.113.10", Me.DefaultServerAddress)
                _session.Databases.ServerPort = CInt(Lines(2))
                If Lines.Length > 3 Then
                    _session.Databases.ApiUrl = Lines(3)
                Else
                    ' With no API URL line, ApiUrl is empty here, so GetApiUrl below reads the key
                    ' from the server database through p_Configuration_Get. GetConfiguration then
                    ' returns its "0" default.
                    _session.Databases.ApiUrl = ""
                End If
                'we see if there is a AllwaysInternet=1 inside the Line 4
                'local settings
                If Lines.Length > 4 Then
                    If Lines(4) = "1" Then
                        UseLocalThenFail = False
                    End If
                End If
                MasterApiurlFromKey = ""

                If UseLocalThenFail = True Then
                    'we see if there is an Apiurl key inside the database
                    MasterApiurlFromKey = Me.GetApiUrl
                    'we see if there is the AllwaysMasterApi key inside the database
                    MasterApiAllwaysKey = Me.GetConfiguration("AllwaysMasterApi", "0")
                Else
                    MasterApiAllwaysKey = "1"
                End If

                If MasterApiAllwaysKey = "1" Then
                    _session.Databases.MasterApiAllways = True
                Else
                    _session.Databases.MasterApiAllways = False
                End If

                If MasterApiurlFromKey.Length > 0 And Not MasterApiurlFromKey = _session.Databases.ApiUrl Then
                    _session.Databases.ApiUrl = MasterApiurlFromKey
                End If

                _session.Databases.ApiUrl = _session.Databases.ApiUrl.ToLower.Replace("oldinvoiceapi.example", "invoiceapi.example")
                If _session.Databases.ApiUrl.Trim.Length = 0 Then
                    _session.Databases.ApiUrl = _session.Configuration.DefaultApiUrl
                End If
                IO.File.WriteAllText(IO.Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "bfonlineserver.txt"), "tcp://api.invoiceapi.example" & vbCrLf & vbCrLf & "8001" & vbCrLf & _session.Databases.ApiUrl, System.Text.Encoding.UTF8)
                Return _session.Databases.ApiUrl
            End If


            ' When no server file exists, the default URL is set first so that GetConfiguration
            ' goes to the API for the AllwaysMasterApi key.
            _session.Databases.ApiUrl = _session.Configuration.DefaultApiUrl
            MasterApiAllwaysKey = Me.GetConfiguration("AllwaysMasterApi", "0")
            If MasterApiAllwaysKey = "1" Then
                _session.Databases.MasterApiAllways = True
            Else
                _session.Databases.MasterApiAllways = False
            End If


            _session.Databases.ApiUrl = _session.Databases.ApiUrl.ToLower.Replace("oldinvoiceapi.example", "invoiceapi.example")
            If _session.Databases.ApiUrl.Trim.Length = 0 Then
                _session.Databases.ApiUrl = _session.Configuration.DefaultApiUrl
            End If
            ' Writing the file here means later runs take the long-format branch above.
            IO.File.WriteAllText(IO.Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "bfonlineserver.txt"), "tcp://api.invoiceapi.example" & vbCrLf & vbCrLf & "8001" & vbCrLf & _session.Databases.ApiUrl, System.Text.Encoding.UTF8)
            Return _session.Databases.ApiUrl
        Catch
            Return _session.Configuration.DefaultApiUrl
        End Try

    End Function

    Public ReadOnly Property Buildversion() As String
        Get
            Try
                Dim output As String = ""
                Dim vers As System.Version = System.Reflection.AssemblyName.GetAssemblyName(Me.ApplicationStartupPath & "\BFOnline.exe").Version
                Return vers.Major.ToString & "." & vers.Minor.ToString & " - " & vers.Build.ToString & "." & vers.Revision.ToString
            Catch
                Return ""
            End Try

        End Get
    End Property
    Public Property AppVersion() As Version
        Get
            Return _appVersion
        End Get
        Set(ByVal Value As Version)
            _appVersion = Value
        End Set
    End Property
    Public Property Databasemode() As DatabaseModeEnum
        Get
            Return _DatabaseMode
        End Get
        Set(ByVal Value As DatabaseModeEnum)
            _DatabaseMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads MAXUSERS through the session's Configuration. An empty key gives 9000, and so does a
    ''' value that CInt cannot convert, such as "abc".
    ''' </summary>
    Public ReadOnly Property MaxUsers() As Integer
        Get
            If Not _session.Configuration.GetKeyValue("MAXUSERS") = "" Then
                Try
                    Return CInt(_session.Configuration.GetKeyValue("MAXUSERS"))
                Catch ex As Exception
                    Return 9000
                End Try
            Else
                Return 9000
            End If
        End Get

    End Property

    ''' <summary>
    ''' The setter stores the flag in the database as "1" or "0" as well as in memory, and Check
    ''' reads it back from that key.
    ''' </summary>
    Public Property HideTrafficLights() As Boolean
        Get
            Return _HideTrafficLights

        End Get
        Set(ByVal Value As Boolean)
            _HideTrafficLights = Value
            If Value Then
                SetKeyValue("HIDETRAFFICLIGHTS", "1")
            Else
                SetKeyValue("HIDETRAFFICLIGHTS", "0")
            End If
        End Set
    End Property

    Public Property DateFieldsAsText() As Boolean
        Get
            Return _DateFieldsAsText
        End Get
        Set(ByVal Value As Boolean)
            _DateFieldsAsText = Value
        End Set

    End Property
    ''' <summary>
    ''' An empty FTPTimeout key makes the getter store a value in the database and return 20 for
    ''' that call. Later calls return the stored value. A non-numeric stored value makes CInt throw
    ''' to the caller.
    ''' </summary>
    Public Property FtpTimeOut As Integer
        Get
            If GetKeyValue("FTPTimeout") = "" Then
                SetKeyValue("FTPTimeout", "100")
                Return 20
            Else
                Return CInt(GetKeyValue("FTPTimeout"))
            End If
        End Get
        Set(ByVal value As Integer)
            SetKeyValue("FTPTimeout", value.ToString)
        End Set
    End Property
    ''' <summary>
    ''' The stored folder is the given path plus the machine name, with no trailing separator. For
    ''' example, "C:\cfg" on machine PC1 becomes "C:\cfg\PC1", and the directory is created if
    ''' missing. On failure the error is reported and the previous folder is kept.
    ''' </summary>
    Public Property DbConfigFileFolder() As String
        Get
            Return _DbConfigFileFolder
        End Get
        Set(value As String)
            Try
                If Not value.EndsWith("\") Then value &= "\"
                value &= My.Computer.Name.Trim
                If Not IO.Directory.Exists(value) Then IO.Directory.CreateDirectory(value)
                _DbConfigFileFolder = value
            Catch ex As Exception
                _session.Exceptions.Report("Config.DbConfigFileFolder(folder=" & value & "):" & ex.Message, ex)
            End Try
        End Set
    End Property
    Public Property AutoUpdate() As Boolean
        Get
            Return _AutoUpdate
        End Get
        Set(ByVal Value As Boolean)
            _AutoUpdate = Value
        End Set
    End Property
    ''' <summary>
    ''' Tests one FTP mode by downloading a small remote file to a uniquely named file in the
    ''' invoice cache folder, timed by Performance.MeasureFTP. Only a completed download deletes the
    ''' local copy, stores the mode in Documents and marks the test as done. Any exception returns
    ''' False and changes no state.
    ''' </summary>
    Private Function DoTestFtpMethod(ByVal mode As FTPConnectMode) As Boolean
        Try
            Dim uploadFileName As String = _session.Invoices.CacheFolder & "\" & System.Guid.NewGuid.ToString & ".dat"
            _session.Performance.MeasureFTP(Sub()
                                                Dim ftpUpload As New EnterpriseDT.Net.Ftp.FTPClient
                                                ftpUpload.Timeout = 5
                                                ftpUpload.RemoteHost = _session.Configuration.GetKeyValue("FTPAddress")
                                                ftpUpload.Timeout = Me.FtpTimeOut
                                                Try
                                                    ftpUpload.Connect()
                                                    ftpUpload.Login("uploadtest", "<FTP_TEST_PASSWORD>")
                                                    ftpUpload.TransferType = FTPTransferType.BINARY
                                                    ftpUpload.ConnectMode = mode
                                                    ftpUpload.Get(uploadFileName, "micro.data")
                                                    ftpUpload.Quit()
                                                Finally
                                                    ' Runs on both success and failure, so a connection
                                                    ' left open by an error is dropped without the
                                                    ' normal quit exchange.
                                                    If ftpUpload.IsConnected Then ftpUpload.QuitImmediately()
                                                End Try
                                            End Sub, "DoTestFtpMethod (3b3e29e8a895db48a0f8c567d98179b9)")
            IO.File.Delete(uploadFileName)

            If mode = FTPConnectMode.ACTIVE Then
                _session.Documents.FTPConnectionMode = FTPConnectionMethod.Active
            Else
                _session.Documents.FTPConnectionMode = FTPConnectionMethod.Passive
            End If
            _session.Documents.HasperformedFTPTest = True
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' When the user setting FTPMODELOCKED is "1", the stored mode is returned without any network
    ''' test.
    ''' </summary>
    Public Function GetFTPMethod() As FTPConnectionMethod

        If _session.UserSettings.GetSetting("FTPMODELOCKED", "0").Value = "1" Then
            Return _session.Documents.FTPConnectionMode
        End If


        Dim definedMode As FTPConnectionMethod = _session.Documents.FTPConnectionMode
        Dim definedModeFTP As FTPConnectionMethod = FTPConnectionMethod.Passive
        Dim Successtest As Boolean = False
        Try


            ' The stored mode is tried first and the other mode second. Because a successful test
            ' overwrites Documents.FTPConnectionMode, the next call tries the last working mode
            ' first. Passive is returned when both tests fail.
            If definedMode = FTPConnectionMethod.Passive Then
                If DoTestFtpMethod(FTPConnectMode.PASV) Then
                    Return FTPConnectionMethod.Passive
                Else
                    If DoTestFtpMethod(FTPConnectMode.ACTIVE) Then
                        Return FTPConnectionMethod.Active
                    Else
                        Return FTPConnectionMethod.Passive
                    End If
                End If
            Else
                If DoTestFtpMethod(FTPConnectMode.ACTIVE) Then
                    Return FTPConnectionMethod.Active
                Else
                    If DoTestFtpMethod(FTPConnectMode.PASV) Then
                        Return FTPConnectionMethod.Passive
                    Else
                        Return FTPConnectionMethod.Passive
                    End If
                End If
            End If

        Catch ex As Exception

            Return FTPConnectionMethod.Passive
        End Try
    End Function

    Public Property DatabaseType() As DatabaseType
        Get
            Return _DatabaseType
        End Get
        Set(ByVal Value As DatabaseType)
            _DatabaseType = Value
        End Set
    End Property
    Public ReadOnly Property ClientVersion() As Int32
        Get
            Return _ClientVersion
        End Get
    End Property
    Public Sub LostConnection()
        RaiseEvent onLostConnection()
    End Sub
    Public Sub DownloadOIOFiles()
    End Sub
    ''' <summary>
    ''' Any exception while creating the database entity or pinging counts as "not alive".
    ''' </summary>
    Public Function IsInvoiceServerAlive() As Boolean
        Try
            Dim _db As New Entities.Database(_session)
            Return _db.Ping

        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Property BaseFolder() As String
        Get
            If _BaseFolder.ToLower.StartsWith("ftp") Then
                If _BaseFolder.EndsWith("/") Then Return _BaseFolder Else Return _BaseFolder & "/"
            Else
                If _BaseFolder.EndsWith("\") Then Return _BaseFolder Else Return _BaseFolder & "\"
            End If
        End Get
        Set(ByVal Value As String)
            _BaseFolder = Value
        End Set
    End Property
    Public ReadOnly Property BaseFolderUsername() As String
        Get
            Return _BaseFolderUserName
        End Get
    End Property
    Public ReadOnly Property BaseFolderPassword() As String
        Get
            Return _BaseFolderPassword
        End Get
    End Property
    Public Property FieldWindowOpasity() As Double
        Get
            Return _FieldWindowOpasity
        End Get
        Set(ByVal Value As Double)
            _FieldWindowOpasity = Value
        End Set
    End Property
    ''' <summary>
    ''' Fails fast when the ping fails, leaving the base folder fields as they were. Only exceptions
    ''' inside the Try return False. The HIDETRAFFICLIGHTS read after it runs only when the earlier
    ''' reads succeeded.
    ''' </summary>
    Public Function Check() As Boolean
        Dim MySql As String = ""
        If IsInvoiceServerAlive() = False Then
            Return False
        End If
        Try
            _BaseFolderUserName = GetKeyValue("BaseFolderUid")
            _BaseFolderPassword = GetKeyValue("BaseFolderPwd")
            _BaseFolder = GetKeyValue("BaseFolder")
            ' Seeds FTPTimeout in the database only when it is empty, so the FtpTimeOut getter
            ' then finds a stored value.
            If GetKeyValue("FTPTimeout") = "" Then
                SetKeyValue("FTPTimeout", "20000")
            End If

            If GetKeyValue("DateFieldsAsText") = "1" Then
                Me.DateFieldsAsText = True
            Else
                Me.DateFieldsAsText = False
            End If
        Catch ex As Exception

            Return False
        End Try
        If GetKeyValue("HIDETRAFFICLIGHTS") = "1" Then
            _HideTrafficLights = True
        Else
            _HideTrafficLights = False
        End If
        _session.Invoices.DebugMessage("Config.Check", "True")
        Return True

    End Function
    ''' <summary>
    ''' Writes through p_SetKeyValue first and updates the cache only afterwards, so a failing write
    ''' throws before the cache changes. The name is trimmed for the database and upper-cased for
    ''' the cache.
    ''' </summary>
    Public Sub SetKeyValue(ByVal KeyName As String, ByVal Value As String)
        KeyName = KeyName.Trim
        Dim param As New List(Of Entities.QueryParameter)
        param.Add(New Entities.QueryParameter("@KeyName", DbType.String, KeyName))
        param.Add(New Entities.QueryParameter("@KeyValue", DbType.String, Value))
        _session.Invoices.ExecuteSp("p_SetKeyValue", param)
        If _KeyValues.Count = 0 Then LoadKeys()
        KeyName = KeyName.ToUpper
        If _KeyValues.ContainsKey(KeyName) Then
            _KeyValues(KeyName) = Value
        Else
            _KeyValues.Add(KeyName, Value)
        End If
    End Sub
    Public Function GetKeyValue(ByVal keyName As String) As String
        ' The cache loads only while it is empty. SetKeyValue loads it first when empty, so a write
        ' before the first read does not leave a partial cache.
        If _KeyValues.Count = 0 Then LoadKeys()
        If _KeyValues.Contains(keyName.ToUpper) Then
            _session.Invoices.DebugMessage("Config.GetKeyValue(Cache)", keyName)
            Return _KeyValues(keyName.ToUpper).ToString
        Else
            Return ""
        End If
    End Function
    Public ReadOnly Property CacheFolderOnly() As Boolean
        Get
            ' Only the exact value "1" turns the flag on. An empty or any other value means False.
            If GetKeyValue("CachefolderOnly") = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' A NULL keyvalue is cached as an empty string. Two names that are equal after upper-casing
    ''' make Hashtable.Add throw, and the silent Catch keeps only the rows read before the
    ''' duplicate.
    ''' </summary>
    Private Sub LoadKeys()
        _KeyValues.Clear()

        Try
            For Each row As DataRow In GetConfiguration().Tables(0).Rows
                If row("keyvalue").Equals(DBNull.Value) Then
                    _KeyValues.Add(row("keyname").ToString().ToUpper(), String.Empty)
                Else
                    _KeyValues.Add(row("keyname").ToString().ToUpper(), row("keyvalue").ToString)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Function GetConfigurationUserEditable() As DataSet
        ' Passes no parameters to the stored procedure. Only p_GetconfigurationUserEditable
        ' decides which rows come back.
        Return _session.Invoices.ExecuteSp("p_GetconfigurationUserEditable", CType(Nothing, SqlClient.SqlParameter()))
    End Function
    Public Function GetConfiguration() As DataSet
        Return _session.Invoices.ExecuteSp("p_Getconfiguration", CType(Nothing, SqlClient.SqlParameter()))
    End Function

    Public Property SystemName As String
    Public Property VendorName As String
    Public Property DefaultServerAddress As String
    Public Property DefaultApiUrl As String
    Public Property DefaultPort As Integer
    Public Property UseDateDelimiter() As Boolean
        Get
            Return _UseDateDelimiter
        End Get
        Set(ByVal Value As Boolean)
            _UseDateDelimiter = Value
        End Set
    End Property
    Public Property DateDelimiterString() As String
        Get
            Return _DateDelimiterString
        End Get
        Set(ByVal Value As String)
            _DateDelimiterString = Value
        End Set
    End Property
    ''' <summary>
    ''' A .NET custom format with group separators and two decimals. For example, 1234.5 formats as
    ''' "1,234.50" under a culture that uses a comma for grouping and a point for decimals.
    ''' </summary>
    Public ReadOnly Property DefaultcurrencyFormat As String
        Get
            Return "0,0.00"
        End Get
    End Property
    Public ReadOnly Property CustomBuildVersion As Integer
        Get
            Return 108
        End Get
    End Property
    ''' <summary>
    ''' True when VendorName contains "syveza" in any case. The constructor's VendorName makes this
    ''' True by default.
    ''' </summary>
    Public ReadOnly Property IsJalnera As Boolean
        Get
            If Me.VendorName.ToLower.Contains("syveza") Then Return True
            Return False
        End Get
    End Property
    Public Property ApplicationStartupPath As String
    ''' <summary>
    ''' Sets the default server, API URL and port that GetConnectionString falls back to, and the
    ''' vendor name that IsJalnera tests.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
        SystemName = "BatchFlow4"
        VendorName = "SyveZa Development ApS"
        DefaultServerAddress = "server.invoicehost.example"
        DefaultApiUrl = "https://api.invoiceapi.example"
        DefaultPort = 8001
        ' Rebuilt here because only now does _session hold the passed session.
        VisibleButtons = New Entities.VisibleButtons(_session)
    End Sub
End Class
