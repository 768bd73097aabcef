Imports Syveza.Entities
''' <summary>
''' Clears the session's login state. It releases item locks and invoice caches, then drops the
''' database, server, password and user so that nothing from the previous login remains.
''' </summary>
Public Class FastLogin

    Private _session As Session

    ''' <summary>
    ''' Keeps the session it is given; Logoff acts only on the objects reachable through it.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Sub Logoff()
        Try
            ' Raised before the cleanup calls and lowered again in Finally, so the flag covers
            ' exactly the span of the logoff, including a failed one.
            _session.Exceptions.SuppressErrors = True

            ' If unlocking or clearing the cache throws, the error is reported and the Finally
            ' block still runs.
            _session.Invoices.UnLockAllItems()
            _session.Invoices.ClearAllCache()
        Catch e As Exception
            _session.Exceptions.Report("FastLogin.Logoff():" & e.Message, e)
        Finally
            ' Finally runs whether or not the cleanup succeeded, so after Logoff returns the
            ' session holds no database, server, password or current user.
            _session.Invoices.CurrentDatabase = Nothing
            _session.Invoices.CurrentServer = Nothing
            _session.Users.Password = ""
            _session.Users.CurrentUser = Nothing

            _session.Exceptions.SuppressErrors = False
        End Try
    End Sub
End Class

''' <summary>
''' Wraps the server stored procedures for global accounts and their mappings to local logins, each
''' mapping keyed by a database serial. The class holds the logged-in global user in Current and
''' raises events when the user or the mappings change.
''' </summary>
Public Class GlobalUsers
    ''' <summary>
    ''' Raised by LogOff, by Save after its query completes, and by a successful Login.
    ''' </summary>
    Public Event onGlobalUserChanged()
    ''' <summary>
    ''' Raised only after an AddMapping or RemoveMapping query completes without an exception.
    ''' </summary>
    Public Event onMappingsEdited()

    ''' <summary>
    ''' Clears only the global user and leaves the session's database and local user untouched. The
    ''' event fires even if no one was logged in.
    ''' </summary>
    Public Sub LogOff()
        _Current = Nothing
        RaiseEvent onGlobalUserChanged()
    End Sub

    Private _session As Session
    Private _Current As Entities.GlobalUser
    ''' <summary>
    ''' Only stored and read through NextConnect; nothing else in this class reads or sets it.
    ''' </summary>
    Private _NextConnect As Entities.GlobalUserMapping

    Public Property NextConnect As Entities.GlobalUserMapping
        Get
            Return _NextConnect
        End Get
        Set(value As Entities.GlobalUserMapping)
            _NextConnect = value
        End Set
    End Property

    Public Sub New(ByRef ses As Session)
        Me._session = ses
    End Sub

    ' Restore password for GlobalUser
    Public Sub Forgotpassword(ByVal Username As String)
        Try
            Dim query1 As String = "p_GlobalUser_ForgotPassword"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@Login", DbType.String, Username))

            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.ForgotPassword(" & Username & "):" & ex.Message, ex)
        End Try
    End Sub

    ' Save global user
    Public Sub Save(ByVal User As Entities.GlobalUser)
        Try
            Dim query1 As String = "p_GlobalUser_Save"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@Id", DbType.Guid, User.Id))
            prms.Add(New Entities.QueryParameter("displayname", DbType.String, User.Displayname))
            prms.Add(New Entities.QueryParameter("@email", DbType.String, User.Email))
            prms.Add(New Entities.QueryParameter("@password", DbType.String, User.Password))

            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            RaiseEvent onGlobalUserChanged()
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.Save():" & ex.Message, ex)
        End Try
    End Sub

    ' AddMappings Global user
    Public Sub AddMapping(ByVal Serial As String, ByVal Localusername As String, ByVal Localpassword As String)
        Try
            Dim LocalPass As String = _session.Crypto.EncryptString(Localpassword)
            Dim query1 As String = "p_GlobalUser_AddMapping"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@GlobalUserName", DbType.String, _session.GlobalUsers.Current.Login))
            prms.Add(New Entities.QueryParameter("@Serial", DbType.String, Serial))
            prms.Add(New Entities.QueryParameter("@LocalUsername", DbType.String, Localusername))
            prms.Add(New Entities.QueryParameter("@LocalPassword", DbType.String, LocalPass))

            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            RaiseEvent onMappingsEdited()
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.AddMapping2():" & ex.Message, ex)
        End Try
    End Sub


    ' AddMappings Global user
    Public Sub AddMapping(ByVal LocalPassword As String)
        Try
            Dim LocalPass As String = _session.Crypto.EncryptString(LocalPassword)
            Dim query1 As String = "p_GlobalUser_AddMapping"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@GlobalUserName", DbType.String, _session.GlobalUsers.Current.Login))
            prms.Add(New Entities.QueryParameter("@Serial", DbType.String, _session.Invoices.CurrentDatabase.Serialnumber))
            prms.Add(New Entities.QueryParameter("@LocalUsername", DbType.String, _session.Users.CurrentUser.UserLogin))
            prms.Add(New Entities.QueryParameter("@LocalPassword", DbType.String, LocalPass))

            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            RaiseEvent onMappingsEdited()
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.AddMapping():" & ex.Message, ex)
        End Try
    End Sub

    ' MAppingExists Global user
    Public Function MappingExists(ByVal Serial As String) As Boolean
        Try
            Dim query1 As String = "p_GlobalUser_MappingExists"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@GlobalUserName", DbType.String, _session.GlobalUsers.Current.Login))
            prms.Add(New Entities.QueryParameter("@Serial", DbType.String, Serial))
            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            Return result.HasData

        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.MappingExists():" & ex.Message, ex)
        End Try
    End Function

    ' MAppingExists Global user
    Public Function MappingExists() As Boolean
        Try
            Dim query1 As String = "p_GlobalUser_MappingExists"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@GlobalUserName", DbType.String, _session.GlobalUsers.Current.Login))
            prms.Add(New Entities.QueryParameter("@Serial", DbType.String, _session.Invoices.CurrentDatabase.Serialnumber))
            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            Return result.HasData

        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.MappingExists():" & ex.Message, ex)
        End Try
    End Function

    ' RemoveMAppings Global user
    Public Sub RemoveMapping(ByVal Mapping As Entities.GlobalUserMapping)
        Try
            Dim query1 As String = "p_GlobalUser_RemoveMapping"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@GlobalUserName", DbType.String, _session.GlobalUsers.Current.Login))
            prms.Add(New Entities.QueryParameter("@Serial", DbType.String, Mapping.Serialnumber))
            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)
            RaiseEvent onMappingsEdited()
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.MappingExists():" & ex.Message, ex)
        End Try
    End Sub

    ' RemoveMAppings Global user
    Public Sub RemoveMapping()
        Try
            Dim query1 As String = "p_GlobalUser_RemoveMapping"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@GlobalUserName", DbType.String, _session.GlobalUsers.Current.Login))
            prms.Add(New Entities.QueryParameter("@Serial", DbType.String, _session.Invoices.CurrentDatabase.Serialnumber))
            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)
            RaiseEvent onMappingsEdited()
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.MappingExists():" & ex.Message, ex)
        End Try
    End Sub

    ' GetMappingsList Global user
    Public Function GetMappings() As List(Of Entities.GlobalUserMapping)
        Try
            Dim List As New List(Of Entities.GlobalUserMapping)

            Dim query1 As String = "p_GlobalUser_GetMappings"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@GlobalUserName", DbType.String, _session.GlobalUsers.Current.Login))
            prms.Add(New Entities.QueryParameter("@Password", DbType.String, Current.Password))

            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            If result.HasData = True Then
                For Each row As DataRow In result.Ds.Tables(0).Rows
                    Dim mapping As New Entities.GlobalUserMapping(_session)
                    mapping.Customername = row("Customername").ToString
                    mapping.Displayname = row("Displayname").ToString
                    ' Reverses the EncryptString applied in AddMapping.
                    mapping.LocalPassword = _session.Crypto.DecryptString(row("Localpassword").ToString)
                    mapping.LocalUsername = row("Localusername").ToString
                    mapping.Icon = row("Icon").ToString
                    mapping.Serialnumber = row("Serial").ToString

                    ' WebApiUrl and UseApi are optional columns. When they are absent, every
                    ' mapping gets an empty ApiUrl and UseApi False.
                    If result.Ds.Tables(0).Columns.Contains("WebApiUrl") Then
                        mapping.ApiUrl = row("WebApiUrl").ToString
                    Else
                        mapping.ApiUrl = ""
                    End If

                    If result.Ds.Tables(0).Columns.Contains("UseApi") Then
                        ' A DBNull in UseApi makes Convert.ToBoolean throw, which sends the whole
                        ' call to the catch block and makes it return Nothing.
                        mapping.UseApi = Convert.ToBoolean(row("UseApi"))
                    Else
                        mapping.UseApi = False
                    End If

                    List.Add(mapping)
                Next
            End If

            Return List
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.GetMappings():" & ex.Message, ex)
            Return Nothing
        End Try
    End Function


    ' GetMappingsList Global user
    Public Function GetMapping(ByVal Serial As String) As Entities.GlobalUserMapping
        Try
            Dim query1 As String = "p_GlobalUser_GetMapping"
            Dim prms As New List(Of Entities.QueryParameter)
            prms.Add(New Entities.QueryParameter("@GlobalUserName", DbType.String, _session.GlobalUsers.Current.Login))
            prms.Add(New Entities.QueryParameter("@Serial", DbType.String, Serial))

            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            If result.HasData = False Then
                Return Nothing
            End If

            ' Only the first row is read if the procedure returns several.
            Dim row As System.Data.DataRow = result.FirstRow

            Dim mapping As New Entities.GlobalUserMapping(_session)
            mapping.Customername = row("Customername").ToString
            mapping.Displayname = row("Displayname").ToString
            mapping.LocalPassword = _session.Crypto.DecryptString(row("Localpassword").ToString)
            mapping.LocalUsername = row("Localusername").ToString

            Return mapping
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.GetMapping():" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ' Get or set current GlobalUser
    Public Property Current As Entities.GlobalUser
        Get
            Return _Current
        End Get
        Set(ByVal value As Entities.GlobalUser)
            _Current = value
        End Set
    End Property

    ' Add global user to database
    Public Function Add(ByVal Id As Guid, ByVal Username As String, ByVal Password As String, ByVal Email As String, ByVal Displayname As String) As Boolean
        Try
            Dim query1 As String = "p_GlobalUser_Add"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@Id", DbType.Guid, Id))
            prms.Add(New Entities.QueryParameter("@login", DbType.String, Username))
            prms.Add(New Entities.QueryParameter("@password", DbType.String, _session.Crypto.MD5(Password)))
            prms.Add(New Entities.QueryParameter("@displayname", DbType.String, Displayname))
            prms.Add(New Entities.QueryParameter("@email", DbType.String, Email))

            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            If result.RowCount < 1 Then
                Return False
            End If

            Return CBool(result.FirstRow("Result"))
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.Add():" & ex.Message, ex)
            Return False
        End Try
    End Function

    ' Login with a global user
    Public Function Login(ByVal Username As String, ByVal Password As String) As Entities.GlobalUser
        ' Cleared before the Try, so a rejected or failed login leaves no global user. That change
        ' happens without raising onGlobalUserChanged.
        _Current = Nothing
        Try
            Dim result As Entities.DataResult

            Dim query1 As String = "p_GlobalUser_Login"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@login", DbType.String, Username))
            ' Same MD5 step as Add, so the hash of the typed password is compared with the hash
            ' that Add stored.
            prms.Add(New Entities.QueryParameter("@password", DbType.String, _session.Crypto.MD5(Password)))

            result = New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            ' No row means the login and hash matched no account.
            If result.RowCount < 1 Then
                Return Nothing
            End If

            Dim User As New Entities.GlobalUser

            With result.FirstRow
                User.Displayname = .Item("Displayname").ToString
                User.Email = .Item("email").ToString
                User.Id = CType(.Item("id"), Guid)
                User.Login = .Item("login").ToString
                ' Keeps the stored password column; GetMappings later sends it back as @Password.
                User.Password = .Item("password").ToString
            End With

            _Current = User
            ' Raised only after Current is set, so handlers see the new user.
            RaiseEvent onGlobalUserChanged()
            Return User

        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.Login(" & Username & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ' Check if an email already taken
    Public Function EmailExists(ByVal Email As String) As Boolean
        Try
            Dim query1 As String = "p_GlobalUser_emailExists"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@Email", DbType.String, Email))

            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            Return result.HasData
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.EmailExists(email=" & Email & "):" & ex.Message, ex)
            Return True
        End Try
    End Function

    ' See if the user exists with login
    Public Function Exists(ByVal Login As String) As Boolean
        Try
            Dim query1 As String = "p_GlobalUser_Exists"
            Dim prms As New List(Of Entities.QueryParameter)

            prms.Add(New Entities.QueryParameter("@Login", DbType.String, Login))

            Dim result As New Entities.DataResult(query1, prms, QueryDestination.Server, _session)

            Return result.HasData
        Catch ex As Exception
            _session.Exceptions.Report("GlobalUsers.Exists(login=" & Login & "):" & ex.Message, ex)
            Return True
        End Try
    End Function

End Class
