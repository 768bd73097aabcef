Imports Syveza.BFOnline.Interface
Imports System.Text

Namespace Entities
''' <summary>
''' Sends password changes, logins, pings, version queries and stored-procedure calls either to a
''' .NET Remoting proxy or to the session's API client. Each remoting call builds a fresh
''' IBFOnlineProxyObject proxy from _session.Databases.ConnectionString, and most run inside
''' _session.Performance.MeasureSQL under a text label. Each call chooses between API and remoting
''' on its own, from UseApiCalls, an ApiUrl value or the current database's UseApi flag. The public
''' ExecuteSp and ExecuteSpServer turn SqlParameters into GlobalDTO lists, then pass them to the
''' private ExecuteSql or ExecuteServerSql or to the API client; a Nothing result becomes a DataSet
''' named "EMPTY". Socket failures go to Configuration.LostConnection; other failures are reported
''' through Exceptions or wrapped and rethrown.
''' </summary>
Public Class Database
    Implements IBFOnlineProxyObject

    ''' <summary>
    ''' Shared context for every method: connection string, API URLs, API client, crypto,
    ''' performance, exception reporting and current user/server are all read through it at call
    ''' time, so changes made to the session show up on the next call.
    ''' </summary>
    Private _session As Session

    ''' <summary>
    ''' ByRef only lets the constructor reassign the caller's variable; here the reference is just
    ''' stored.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' No try/catch here, unlike the other members, so any remoting or MeasureSQL exception reaches
    ''' the caller.
    ''' </summary>
    Public Function ChangePassword(Serialnumber As String, Username As String, NewPassword() As Byte, OldPassword() As Byte) As Boolean Implements IBFOnlineProxyObject.ChangePassword
        Return _session.Performance.MeasureSQL(Function()
                                                   ' Activator.GetObject creates a remoting proxy for
                                                   ' the well-known object at the URL held in
                                                   ' ConnectionString; a new proxy is made per call.
                                                   Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                                                   Return P.ChangePassword(Serialnumber, Username, OldPassword, NewPassword)
                                               End Function, "Changepassword (d75f80b452ceb34181ba5450b2e7abde)")
    End Function

    ''' <summary>
    ''' Any exception, including socket loss, is turned into False and is neither reported nor sent
    ''' to LostConnection.
    ''' </summary>
    Public Function ChangeUserPassword(Serialnumber As String, ChangeByUserLogin As String, ChangeByUserPassword As String, UserLogin As String, NewPassword() As Byte) As Boolean Implements IBFOnlineProxyObject.ChangeUserPassword
        Try
            Return _session.Performance.MeasureSQL(Function()
                                                       Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                                                       Return P.ChangeUserPassword(Serialnumber, ChangeByUserLogin, ChangeByUserPassword, UserLogin, NewPassword)
                                                   End Function, "ChangeUserPassword (99b18796b9098347a8ae05527a05b95c)")
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Ping() As Boolean Implements IBFOnlineProxyObject.Ping
        Try
            ' A non-empty Databases.ApiUrl selects the API ping; with an empty one the remoting
            ' ping is used.
            If _session.Databases.ApiUrl.Length > 0 Then
                Return _session.ApiClient.ping(_session.Databases.ApiUrl)
            Else
                Return _session.Performance.MeasureSQL(Function()
                                                           Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                                                           Return P.Ping()
                                                       End Function, "Ping (c4521a3254a07e4d9af82fd19059e692)")
            End If
        Catch ex As Exception
            ' Every failure on either path reads as "not reachable" instead of being reported.
            Return False
        End Try
    End Function

    Public Function ClientVersion() As Integer Implements IBFOnlineProxyObject.ClientVersion
        Try
            Return _session.Performance.MeasureSQL(Function()
                                                       Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                                                       Return P.ClientVersion()
                                                   End Function, "ClientVersion (37047c31540bf04f9a0edeb9f15056c4)")
        Catch ex As Exception
            ' After reporting, execution reaches End Function, so the caller gets the Integer
            ' default of 0.
            _session.Exceptions.Report("Database.ClientVersion():" + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Private implementation of the interface member, reached from ExecuteSpServer through a
    ''' direct call.
    ''' </summary>
    Private Function ExecuteServerSql(storedProcedureName As String, parameter As ArrayList) As DataSet Implements IBFOnlineProxyObject.ExecuteServerSql
        Dim TempDS As DataSet

        Try
            TempDS = _session.Performance.MeasureSQL(Function()
                                                         Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                                                         Return P.ExecuteServerSql(storedProcedureName, parameter)
                                                     End Function, "ExecuteServerSql (8108ef11788ba04ea3343dbd17a2f419)")
            ' A remote Nothing is replaced by an empty DataSet named "EMPTY" so callers can look
            ' at Tables without a null check.
            If TempDS Is Nothing Then
                Return New DataSet("EMPTY")
            Else
                Return TempDS
            End If
        Catch exLostConnection As Net.Sockets.SocketException
            ' After LostConnection no Return runs, so the function returns Nothing;
            ' ExecuteSpServer then turns that into an "EMPTY" DataSet.
            _session.Configuration.LostConnection()
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.Entities.Database.ExecuteSQL(" & storedProcedureName & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Produces the encrypted form that UserLogin3 and Userlogin4 send to the remote UserLogin3, so
    ''' the phrase, salt, IV, iteration count and key size here must match whatever decrypts on the
    ''' other side.
    ''' </summary>
    Private Function EncryptString(ByRef passwordString As String) As String
        Dim passPhrase = "<PASS_PHRASE>"
        Dim saltValue = "<SALT_VALUE>"
        Dim initVector = "<INIT_VECTOR_16>"
        ' Key size in bits; 256 bits gives a 32-byte key below.
        Dim keySize = 256
        Dim PasswordIterations = 2

        Dim initVectorBytes As Byte()
        Dim saltValueBytes As Byte()
        Dim plainTextBytes As Byte()

        ' The IV's ASCII bytes must equal the cipher block size (16 bytes for RijndaelManaged's
        ' default 128-bit block), or CreateEncryptor throws.
        initVectorBytes = Encoding.ASCII.GetBytes(initVector)
        saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

        ' Convert our plaintext into a byte array.
        ' Let us assume that plaintext contains UTF8-encoded characters.
        plainTextBytes = Encoding.UTF8.GetBytes(passwordString)

        ' First, we must create a password, from which the key will be derived.
        ' This password will be generated from the specified passphrase and 
        ' salt value. The password will be created using the specified hash 
        ' algorithm. Password creation can be done in several iterations.
        Dim password As Security.Cryptography.Rfc2898DeriveBytes
        ' Rfc2898DeriveBytes is PBKDF2 with HMAC-SHA1 by default; here only 2 iterations are used,
        ' and the same inputs always produce the same key.
        password = New Security.Cryptography.Rfc2898DeriveBytes(passPhrase, _
                                                                saltValueBytes, _
                                                                PasswordIterations)

        ' Use the password to generate pseudo-random bytes for the encryption
        ' key. Specify the size of the key in bytes (instead of bits).
        Dim keyBytes As Byte() = password.GetBytes(keySize / 8)

        ' Create uninitialized Rijndael encryption object.
        Dim symmetricKey As Security.Cryptography.RijndaelManaged
        ' Default padding is PKCS7, so the ciphertext is rounded up to whole 16-byte blocks: a
        ' 5-byte password becomes 16 bytes, and a 16-byte password becomes 32.
        symmetricKey = New Security.Cryptography.RijndaelManaged()

        ' It is reasonable to set encryption mode to cipher block chaining
        ' (CBC). Use default options for other symmetric key parameters.
        symmetricKey.Mode = Security.Cryptography.CipherMode.CBC

        ' Generate encryptor from the existing key bytes and initialization 
        ' vector. Key size will be defined based on the number of the key 
        ' bytes.
        Dim encryptor As Security.Cryptography.ICryptoTransform
        encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

        ' Define memory stream which will be used to hold encrypted data.
        Dim memoryStream As IO.MemoryStream
        memoryStream = New IO.MemoryStream()

        ' Define cryptographic stream (always use Write mode for encryption).
        Dim cryptoStream As Security.Cryptography.CryptoStream
        cryptoStream = New Security.Cryptography.CryptoStream(memoryStream, _
                                                              encryptor, _
                                                              Security.Cryptography.CryptoStreamMode.Write)

        ' Start encrypting.
        cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)

        ' Finish encrypting.
        cryptoStream.FlushFinalBlock()

        ' Convert our encrypted data from a memory stream into a byte array.
        Dim cipherTextBytes As Byte()
        ' ToArray still works after FlushFinalBlock because the memory stream has not been closed
        ' yet.
        cipherTextBytes = memoryStream.ToArray()

        ' Close streams.
        memoryStream.Close()
        ' Closing the CryptoStream also closes the already-closed MemoryStream underneath;
        ' MemoryStream tolerates a repeated close.
        cryptoStream.Close()

        ' Convert encrypted data into a base64-encoded string.
        Return Convert.ToBase64String(cipherTextBytes)
    End Function

    ''' <summary>
    ''' API-only login by user name: an empty string means success or a reported error, while a
    ''' rejected login or a socket loss reaches End Function and gives Nothing.
    ''' </summary>
    Public Function Userlogin(username As String, password As String) As String
        Try
            ' The configuration cache is cleared before the API URL is set, so nothing cached from
            ' an earlier server or user is used after a new login.
            _session.Configuration.ClearCache()
            _session.ApiClient.ApiUrl = _session.Databases.ApiUrl
            If _session.ApiClient.ValidateUserLogin("<CLIENT_ID>", "<CLIENT_SECRET>", username, password, "BatchFlow", _session.UseApiCalls, "") Then Return ""
        Catch exLostConnection As Net.Sockets.SocketException
            _session.Configuration.LostConnection()
        Catch ex As Exception
            _session.Exceptions.Report("Database.Userlogin():" + ex.Message, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Boolean login over remoting; the password is passed through _session.Crypto.MD5 first, and a
    ''' socket loss or other exception ends with False.
    ''' </summary>
    Public Function UserLogin(Serialnumber As String, username As String, password As String) As Boolean Implements IBFOnlineProxyObject.UserLogin
        Try
            ' Reassigning password before the lambda is built means the lambda captures the
            ' transformed value, not the plain text.
            password = _session.Crypto.MD5(password)
            Return _session.Performance.MeasureSQL(Function()
                                                       Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                                                       Return P.UserLogin(Serialnumber, username, password)
                                                   End Function, "Userlogin (f508832305c54b4393d5c93d57a3490b)")
        Catch exLostConnection As Net.Sockets.SocketException
            _session.Configuration.LostConnection()
        Catch ex As Exception
            _session.Exceptions.Report("Database.Userlogin():" + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for API success, "#NOLONGERACTIVE#" when the API says the database is inactive,
    ''' the remote UserLogin3 result on the remoting path, and Nothing for any other API error.
    ''' </summary>
    Public Function Userlogin4(Serialnumber As String, username As String, password As String, apiUrl As String) As String
        Try
            ' VB's Or evaluates both sides, so _session.Invoices.CurrentDatabase must not be
            ' Nothing even when UseApiCalls is True; otherwise the NullReferenceException is
            ' reported and "" is returned.
            If _session.UseApiCalls Or _session.Invoices.CurrentDatabase.UseApi Then
                _session.Configuration.ClearCache()
                _session.ApiClient.ApiUrl = apiUrl
                If _session.ApiClient.ValidateLogin(Serialnumber, "<CLIENT_ID>", "<CLIENT_SECRET>", username, password, "BatchFlow", _session.UseApiCalls) Then
                    Return ""
                Else
                    ' Only the one error_description text gets its own return value; every other
                    ' API error falls through to End Function.
                    If Not _session.ApiClient.Response.error Is Nothing Then
                        Select Case _session.ApiClient.Response.error.error_description
                            Case "Database is no longer active"
                                Return "#NOLONGERACTIVE#"
                            Case Else

                        End Select
                    End If
                End If
            Else
                Dim passwordEncrypted = EncryptString(password)
                ' The remoting path skips MeasureSQL and calls the proxy directly with the
                ' encrypted password.
                Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                Dim retVal = P.UserLogin3(Serialnumber, username, passwordEncrypted)
                P = Nothing

                _session.Configuration.ClearCache()
                _session.ApiClient.ApiUrl = apiUrl
                ' The API client is also logged in with the plain password, even on the remoting
                ' path; its result is ignored, and only the remote value decides the return.
                _session.ApiClient.ValidateLogin(Serialnumber, "<CLIENT_ID>", "<CLIENT_SECRET>", username, password, "BatchFlow", _session.UseApiCalls)
                Return retVal
            End If
        Catch exLostConnection As Net.Sockets.SocketException
            _session.Configuration.LostConnection()
        Catch ex As Exception
            _session.Exceptions.Report("Database.Userlogin():" + ex.Message, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same encrypted-password remote login as the remoting branch of Userlogin4, without the
    ''' follow-up API login.
    ''' </summary>
    Public Function UserLogin3(Serialnumber As String, username As String, password As String) As String Implements IBFOnlineProxyObject.UserLogin3
        Try
            Dim passwordEncrypted = EncryptString(password)
            Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
            Dim retVal = P.UserLogin3(Serialnumber, username, passwordEncrypted)
            ' Clearing the local only drops this reference to the proxy.
            P = Nothing
            Return retVal
        Catch exLostConnection As Net.Sockets.SocketException
            _session.Configuration.LostConnection()
        Catch ex As Exception
            _session.Exceptions.Report("Database.Userlogin():" + ex.Message, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Like UserLogin with the Crypto.MD5 password, but the remote call returns a string; "" is
    ''' returned on reported errors, and Nothing after a socket loss.
    ''' </summary>
    Public Function UserLogin2(Serialnumber As String, username As String, password As String) As String Implements IBFOnlineProxyObject.UserLogin2
        Try
            password = _session.Crypto.MD5(password)
            Return _session.Performance.MeasureSQL(Function()
                                                       Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                                                       Return P.UserLogin2(Serialnumber, username, password)
                                                   End Function, "Userlogin2 (14e6102e67c80c43ba537b27b4940e74)")
        Catch exLostConnection As Net.Sockets.SocketException
            _session.Configuration.LostConnection()
        Catch ex As Exception
            _session.Exceptions.Report("Database.Userlogin():" + ex.Message, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds a readable description of the call, then uses that text as the MeasureSQL label in
    ''' place of a fixed string.
    ''' </summary>
    Private Function ExecuteSql(Serialnumber As String, storedProcedureName As String, parameter As ArrayList, Username As String, Password As String) As DataSet Implements IBFOnlineProxyObject.ExecuteSql
        Dim d = New StringBuilder

        Try
            d.AppendLine("ExecuteSql (9ad12b9309297c4ba4f4bc2720274ef4)")
            d.AppendLine()
            d.AppendLine("Procedure:")
            d.Append("  """)
            d.Append(storedProcedureName)
            d.AppendLine("""")
            d.AppendLine()
            d.AppendLine("Parameters:")
            ' Each element of parameter is cast to GlobalDTO; any other element type throws
            ' InvalidCastException, which is reported and gives Nothing.
            For Each dto As GlobalDTO In parameter
                d.Append("  """)
                d.Append(dto.parameterName)
                d.Append(""" (")
                d.Append(dto.sqlDbType.ToString)
                d.Append(") = """)
                ' A parameter line looks like  "@Id" (Int) = "42" (System.Int32); a Nothing value
                ' prints as "" (Nothing).
                d.Append(If(dto.Value?.ToString(), ""))
                d.Append(""" (")
                d.Append(If(dto.Value?.GetType().ToString(), "Nothing"))
                d.AppendLine(")")
            Next

            Dim TempDS = _session.Performance.MeasureSQL(Function()
                                                             Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                                                             ' Serial number, login and encrypted password are
                                                             ' read from the session when the lambda runs.
                                                             Return P.ExecuteSql(_session.Invoices.CurrentServer.SerialNumber, storedProcedureName, parameter, _session.Users.CurrentUser.UserInfo.Login, _session.Users.PasswordEncrypted)
                                                         End Function, d.ToString)
            If TempDS Is Nothing Then
                Return New DataSet("EMPTY")
            Else
                Return TempDS
            End If
        Catch exLostConnection As Net.Sockets.SocketException
            _session.Configuration.LostConnection()
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.Entities.Database.ExecuteSQL(" & storedProcedureName & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs a procedure on the server side, selected by Databases.ApiUrl instead of the ApiClient's
    ''' current URL that ExecuteSp checks.
    ''' </summary>
    Public Function ExecuteSpServer(spName As String, Optional Parms() As SqlClient.SqlParameter = Nothing) As DataSet
        Try
            ' SqlParameter is flattened into name, SqlDbType and value DTOs so the same list can
            ' go to either the API client or the remoting proxy.
            Dim parmList As New ArrayList

            If Not Parms Is Nothing Then
                For Each p In Parms
                    Dim dto = New GlobalDTO
                    dto.parameterName = p.ParameterName
                    dto.sqlDbType = p.SqlDbType
                    dto.Value = p.Value
                    parmList.Add(dto)
                Next
            End If

            ' Both sides of Or are evaluated, so Databases.ApiUrl must not be Nothing even when
            ' UseApiCalls is True.
            If _session.UseApiCalls Or _session.Databases.ApiUrl.length > 0 Then
                Return _session.ApiClient.ExecuteServerSP(spName, parmList, _session.Databases.ApiUrl)
            Else
                Dim TempDS As DataSet = ExecuteServerSql(spName, parmList)
                ' ExecuteServerSql returns Nothing after a reported exception or socket loss, so
                ' this check turns those cases into an "EMPTY" DataSet.
                If TempDS Is Nothing Then
                    Return New DataSet("EMPTY")
                Else
                    Return TempDS
                End If
            End If
        Catch exLostConnection As Net.Sockets.SocketException
            _session.Configuration.LostConnection()
        Catch ex As Exception
            _session.Exceptions.Report("Database.ExecuteSpServer(Spname=" & spName & "):" + ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Triggers the same lost-connection handling as a socket exception whenever
    ''' IsInvoiceServerAlive reports False.
    ''' </summary>
    Private Sub PingServer()
        If Not _session.Configuration.IsInvoiceServerAlive Then
            _session.Configuration.LostConnection()
        End If
    End Sub

    ''' <summary>
    ''' Runs a procedure against the current server and user from the session and records its
    ''' duration under "ExecuteSp" on the remoting path.
    ''' </summary>
    Public Function ExecuteSp(spName As String, Optional Parms() As SqlClient.SqlParameter = Nothing) As DataSet
        Dim AT As New AtomTimer(_session)
        AT.Start()
        Try
            Dim parmList As New ArrayList
            If Not Parms Is Nothing Then
                For Each p In Parms
                    Dim dto = New GlobalDTO
                    dto.parameterName = p.ParameterName
                    dto.sqlDbType = p.SqlDbType
                    dto.Value = p.Value
                    parmList.Add(dto)
                Next
            End If
            ' A non-empty ApiClient.ApiUrl, usually set by a previous login, selects the API; on
            ' that path the timer is stopped but no AtomTimerElapsed entry is written.
            If _session.UseApiCalls Or _session.ApiClient.ApiUrl.Length > 0 Then
                Dim R = _session.ApiClient.ExecuteSP(spName, parmList)
                AT.Stop()
                Return R
            Else
                ' With no current database, the remoting call is skipped and an empty result is
                ' returned right away.
                If _session.Invoices.CurrentDatabase Is Nothing Then Return New DataSet("EMPTY")

                Dim SerialNumber = _session.Invoices.CurrentServer.SerialNumber
                Dim TempDS As DataSet = ExecuteSql(_session.Invoices.CurrentServer.SerialNumber, spName, parmList, _session.Users.CurrentUser.UserInfo.Login, _session.Users.PasswordEncrypted)
                AT.Stop()
                ' For p_execute the first parameter's value is added to the timing label, for
                ' example "p_execute (42)", so separate executions can be told apart.
                If spName.ToLower = "p_execute" Then
                    _session.Invoices.AtomTimerElapsed("ExecuteSp", spName & " (" & Parms(0).Value.ToString & ")", AT.Duration)
                Else
                    _session.Invoices.AtomTimerElapsed("ExecuteSp", spName, AT.Duration)
                End If
                AT = Nothing
                If TempDS Is Nothing Then
                    Return New DataSet("EMPTY")
                Else
                    Return TempDS
                End If
            End If
        Catch exLostConnection As Net.Sockets.SocketException
            _session.Configuration.LostConnection()
        Catch ex As Exception
            ' Only the message is carried into the new exception, and the procedure name is added
            ' as a prefix.
            Throw New Exception("Invoices.Entities.Database.ExecuteSp(" & spName & "):" + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Выполняет хранимую процедуру на перечисленном сервере.
    ''' </summary>
    Public Function ExecuteSp(Serialnumber As String, Username As String, Password As String, spName As String, Optional Parms() As SqlClient.SqlParameter = Nothing) As DataSet
        ' Same as the other ExecuteSp, but the remoting call uses the serial number, login and
        ' password passed in, and the timing is recorded under "remote_ExecuteSp".
        Dim AT As New AtomTimer(_session)
        AT.Start()
        Try
            Dim parmList As New ArrayList
            If Not Parms Is Nothing Then
                For Each p In Parms
                    Dim dto = New GlobalDTO
                    dto.parameterName = p.ParameterName
                    dto.sqlDbType = p.SqlDbType
                    dto.Value = p.Value
                    parmList.Add(dto)
                Next
            End If
            ' Because Or evaluates both operands, CurrentDatabase must be set even when
            ' UseApiCalls is True; the API path uses the API client's current URL and session.
            If _session.UseApiCalls Or _session.Invoices.CurrentDatabase.UseApi Then
                Dim R = _session.ApiClient.ExecuteSP(spName, parmList)
                AT.Stop()
                Return R
            Else
                Dim TempDS = _session.Performance.MeasureSQL(Function()
                                                                 Dim P As IBFOnlineProxyObject = DirectCast(Activator.GetObject(GetType(IBFOnlineProxyObject), _session.Databases.ConnectionString), IBFOnlineProxyObject)
                                                                 Return P.ExecuteSql(Serialnumber, spName, parmList, Username, Password)
                                                             End Function, "ExecuteSp (e4231dbedfdb57499ac457839312217b)")
                AT.Stop()
                _session.Invoices.AtomTimerElapsed("remote_ExecuteSp", spName, AT.Duration)
                AT = Nothing
                If TempDS Is Nothing Then
                    Return New DataSet("EMPTY")
                Else
                    Return TempDS
                End If
            End If
        Catch exLostConnection As Net.Sockets.SocketException
            _session.Configuration.LostConnection()
        Catch ex As Exception
            ' The "remote_" prefix in the message tells this overload's failures apart from those
            ' of the session-based ExecuteSp.
            Throw New Exception("remote_Invoices.Entities.Database.ExecuteSp(" & spName & "):" + ex.Message)
        End Try
    End Function

End Class
End Namespace
