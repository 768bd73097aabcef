Imports System.Data
Imports System.Data.SqlClient

Namespace Entities
Public Class Old_User
    Private _Id As Guid = Guid.Empty
    Private _Login As String = String.Empty
    Private _Password As String = String.Empty
    Private _DisplayName As String = String.Empty
    Private _Enabled As Boolean = True
    Private _MaxApprove As Integer = 0
    ''' <summary>
    ''' The field stays Guid.Empty when the nextapprove column is null.
    ''' </summary>
    Private _NextApprove As Guid = Guid.Empty
    Private _AccessLevel As Integer = 0
    Private _LanguageKey As String = String.Empty
    Private _Email As String = String.Empty
    Private _CurrencyCode As String = String.Empty
    Private _SecurityLoaded As Boolean = False
    Private _Security As New Hashtable
    ''' <summary>
    ''' This initializer runs before the constructor body. The session constructor then replaces
    ''' this instance with one created after _session has been assigned.
    ''' </summary>
    Private _UserSettings As UserSettings = New UserSettings(_session)
    Private _Phone As String = String.Empty
    Private _Description As String = String.Empty
    Private _session As Session

    ''' <summary>
    ''' The values start at 1, so 0 is not a member of this enum.
    ''' </summary>
    Public Enum enumSystemUser
        DeclineUser = 1
        ApproveUser = 2
        Payed = 3
        Archive = 4
        Deleted = 5
    End Enum

#Region "Properties table"

    ''' <summary>
    ''' Every other constructor chains to this one through Me.New.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
        _UserSettings = New UserSettings(_session)
    End Sub

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property Phone As String
        Get
            Return _Phone
        End Get
        Set(value As String)
            _Phone = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return _Login
    End Function

    Public Sub Save()
        Try
            ' If the login is empty, Save returns silently without calling the database and
            ' without raising an error.
            If _Login = String.Empty Then Exit Sub
            ' The array bound of 11 declares twelve slots, indices 0 to 11, one for each parameter
            ' set below.
            Dim parameters(11) As SqlParameter
            parameters(0) = New SqlParameter() With {.DbType = DbType.Guid, .ParameterName = "@Id", .Value = Me._Id}
            ' This sends the Password property exactly as held in memory, not PasswordEncrypted.
            parameters(1) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@Password", .Value = Me.Password}
            parameters(2) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@Displayname", .Value = _DisplayName}
            parameters(3) = New SqlParameter() With {.DbType = DbType.Boolean, .ParameterName = "@Enabled", .Value = _Enabled}
            parameters(4) = New SqlParameter() With {.DbType = DbType.Int32, .ParameterName = "@MaxApprove", .Value = _MaxApprove}
            parameters(5) = New SqlParameter() With {.DbType = DbType.Guid, .ParameterName = "@NextApprove", .Value = _NextApprove}
            parameters(6) = New SqlParameter() With {.DbType = DbType.Int32, .ParameterName = "@AccessLevel", .Value = _AccessLevel}
            parameters(7) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@LanguageKey", .Value = _LanguageKey}
            parameters(8) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@Email", .Value = _Email}
            parameters(9) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@CurrencyCode", .Value = _CurrencyCode}
            parameters(10) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@Phone", .Value = _Phone}
            parameters(11) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@Description", .Value = _Description}
            ' The DataSet returned by ExecuteSp is ignored here.
            _session.Invoices.ExecuteSp("p_SaveUser", parameters)

        Catch ex As Exception
            ' After the message box, Throw rethrows the original exception with its stack intact.
            MsgBox("Syveza.Invoices.User.Save(): " & ex.Message, MsgBoxStyle.OkOnly)
            Throw
        End Try
    End Sub

    Public Property UserSettings As UserSettings
        Get
            Return _UserSettings
        End Get
        Set(value As UserSettings)
            _UserSettings = value
        End Set
    End Property

    Public Property CurrencyCode() As String
        Get
            Return _CurrencyCode
        End Get
        Set(ByVal Value As String)
            _CurrencyCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Each read calls the session's lookup with the current currency code. Nothing is cached, so
    ''' changing CurrencyCode changes the next result.
    ''' </summary>
    Public ReadOnly Property ExchangeRate() As ExchangeRate
        Get
            Return _session.ExchangeRate.GetByExchangeRateByCode(_CurrencyCode)
        End Get
    End Property

    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal Value As String)
            _Email = Value
        End Set
    End Property

    Public ReadOnly Property Id() As Guid
        Get
            Return _Id
        End Get
    End Property

    Public Property LanguageKey() As String
        Get
            Return _LanguageKey
        End Get
        Set(ByVal Value As String)
            _LanguageKey = Value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal Value As Boolean)
            _Enabled = Value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal Value As String)
            _DisplayName = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal Value As String)
            _Password = Value
        End Set
    End Property

    ''' <summary>
    ''' The MD5 hash is recomputed from the current _Password on every read.
    ''' </summary>
    Public ReadOnly Property PasswordEncrypted() As String
        Get
            Return _session.Crypto.MD5(_Password)
        End Get
    End Property

    Public Property login() As String
        Get
            Return _Login
        End Get
        Set(ByVal Value As String)
            _Login = Value
        End Set
    End Property

    Public Property MaxApprove() As Integer
        Get
            Return _MaxApprove
        End Get
        Set(ByVal Value As Integer)
            _MaxApprove = Value
        End Set
    End Property

    Public Sub New(ByVal Login As String)
        ' VB requires the chained constructor call to be the first statement. It sets _session
        ' from SharedSession before the query runs.
        Me.New(SharedSession.Session)
        Try
            Dim parameters(0) As SqlParameter : Dim dataSet As DataSet
            parameters(0) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@Login", .Value = Login}
            dataSet = _session.Invoices.ExecuteSp("p_GetUserByLogin", parameters)
            ' If the procedure returns no rows, Rows(0) throws IndexOutOfRangeException, which is
            ' caught below. A missing user, a SQL error and a connection failure all surface as
            ' "User not found." followed by the original message.
            Dim Row As DataRow = dataSet.Tables(0).Rows(0)
            SetValues(Row)

        Catch ex As Exception
            Throw New System.Exception("User not found. " & ex.Message)
        End Try
    End Sub

    Public Sub New(ByVal UserId As Guid)
        Me.New(SharedSession.Session)
        Try
            Dim parameters(0) As SqlParameter : Dim dataSet As DataSet
            parameters(0) = New SqlParameter() With {.DbType = DbType.Guid, .ParameterName = "@Id", .Value = UserId}
            dataSet = _session.Invoices.ExecuteSp("p_GetUserById", parameters)
            Dim Row As DataRow = dataSet.Tables(0).Rows(0)
            SetValues(Row)

        Catch ex As Exception
            Throw New System.Exception("User not found. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The login and password are passed unchanged. Any matching happens inside
    ''' p_GetUserByLoginAndPwd, and a mismatch shows up as an empty result.
    ''' </summary>
    Public Sub New(ByVal UserLogin As String, ByVal Password As String)
        Me.New(SharedSession.Session)
        Try
            Dim parameters(1) As SqlParameter : Dim dataSet As DataSet
            parameters(0) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@UserLogin", .Value = UserLogin}
            parameters(1) = New SqlParameter() With {.DbType = DbType.String, .ParameterName = "@Password", .Value = Password}
            dataSet = _session.Invoices.ExecuteSp("p_GetUserByLoginAndPwd", parameters)

            Dim Row As DataRow
            Row = dataSet.Tables(0).Rows(0)
            SetValues(Row)
        Catch ex As Exception
            Throw New System.Exception("User not found. " & ex.Message)
        End Try
    End Sub

    Private Sub SetValues(ByVal Row As DataRow)
        Me._Id = Row("id")
        Me._Login = Row("UserLogin").ToString
        Me._Password = Row("Password").ToString
        Me._Email = Row("email").ToString
        Me._DisplayName = Row("Displayname").ToString
        ' Enabled, maxapprove, Accesslevel and id are converted directly. A null in any of them
        ' throws, and the exception reaches the calling constructor's Catch.
        Me._Enabled = Row("Enabled")
        Me._Id = Row("Id")
        Me._MaxApprove = Row("maxapprove")
        If Not Row("nextapprove").Equals(DBNull.Value) Then Me._NextApprove = Row("nextapprove")
        Me._AccessLevel = Row("Accesslevel")
        ' A null or empty language key falls back to the DefaultLanguage configuration value,
        ' which is used as returned. Any other value is trimmed and upper-cased, so " en " becomes
        ' "EN".
        If Row("languagekey").Equals(DBNull.Value) Then
            _LanguageKey = _session.Configuration.GetKeyValue("DefaultLanguage")
        Else
            If Row("languagekey").ToString = String.Empty Then
                _LanguageKey = _session.Configuration.GetKeyValue("DefaultLanguage")
            Else
                _LanguageKey = Row("languagekey").ToString().Trim.ToUpper()
            End If
        End If
        ' A null Phone or Description becomes an empty string.
        If Not Row("Phone").Equals(DBNull.Value) Then Me._Phone = Row("Phone").ToString() Else Me._Phone = String.Empty
        If Not Row("Description").Equals(DBNull.Value) Then Me._Description = Row("description").ToString() Else Me._Description = String.Empty
        ' ToString turns a null currency code into an empty string, and ExchangeRate later passes
        ' that empty string to its lookup.
        Me._CurrencyCode = Row("CurrencyCode").ToString
    End Sub
#End Region

End Class
End Namespace
