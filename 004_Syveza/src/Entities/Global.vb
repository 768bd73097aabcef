Namespace Entities
''' <summary>
''' global users
''' </summary>
Public Class GlobalUser
    ''' <summary>
    ''' Every field starts at Guid.Empty or an empty string rather than Nothing, so a newly created
    ''' user reads back empty values until its properties are assigned.
    ''' </summary>
    Private _Id As Guid = Guid.Empty
    Private _Login As String = String.Empty
    Private _Email As String = String.Empty
    Private _DisplayName As String = String.Empty
    ''' <summary>
    ''' The password is kept exactly as assigned; this class does no hashing or comparison of it,
    ''' unlike the mapping class below, which hashes on read.
    ''' </summary>
    Private _Password As String = String.Empty

    Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property
    Property Displayname() As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal value As String)
            _DisplayName = value
        End Set
    End Property
    Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property
    Property Login() As String
        Get
            Return _Login
        End Get
        Set(ByVal value As String)
            _Login = value
        End Set
    End Property
    Property Id() As Guid
        Get
            Return _Id
        End Get
        Set(ByVal value As Guid)
            _Id = value
        End Set
    End Property
End Class

''' <summary>
''' global user mapping - used for authenticating in incubating system
''' </summary>
Public Class GlobalUserMapping
    ''' <summary>
    ''' Holds one local account to sign in with on behalf of a global login, plus display details;
    ''' its string fields also start empty so unset values read back as empty strings, not Nothing.
    ''' </summary>
    Private _SerialNumber As String = String.Empty
    Private _LocalUsername As String = String.Empty
    Private _LocalPassword As String = String.Empty
    Private _CustomerName As String = String.Empty
    Private _Displayname As String = String.Empty
    Private _Icon As String = String.Empty

    ''' <summary>
    ''' ApiUrl and UseApi are plain settings with no logic attached; UseApi stays False until a
    ''' caller sets it.
    ''' </summary>
    Private _apiUrl As String = String.Empty
    Private _useApi As Boolean = False
    Private _session As Session
    ''' <summary>
    ''' The session is kept only so LocalPasswordEncrypted can reach its Crypto helper; a mapping
    ''' built with Nothing here fails with NullReferenceException when that property is read.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Property ApiUrl() As String
        Get
            Return _apiUrl
        End Get
        Set(ByVal value As String)
            _apiUrl = value
        End Set
    End Property

    Property UseApi() As Boolean
        Get
            Return _useApi
        End Get
        Set(ByVal value As Boolean)
            _useApi = value
        End Set
    End Property

    Property Serialnumber() As String
        Get
            Return _SerialNumber
        End Get
        Set(ByVal value As String)
            _SerialNumber = value
        End Set
    End Property

    ''' <summary>
    ''' filename for name of user icon
    ''' </summary>
    Property Icon() As String
        Get
            Return _Icon
        End Get
        Set(ByVal value As String)
            _Icon = value
        End Set
    End Property
    ''' <summary>
    ''' Local username to associate to external login via eAccountMapping
    ''' </summary>
    Property LocalUsername() As String
        Get
            Return _LocalUsername
        End Get
        Set(ByVal value As String)
            _LocalUsername = value
        End Set
    End Property
    ''' <summary>
    ''' Encrypted password of local account
    ''' </summary>
    ReadOnly Property LocalPasswordEncrypted() As String
        Get
            ' The hash is recomputed from the current LocalPassword on every read and never
            ' cached, so assigning LocalPassword later changes this value at once.
            Return _session.Crypto.MD5(_LocalPassword)
        End Get
    End Property
    ''' <summary>
    ''' Local password to associate to external login via eAccountMapping
    ''' </summary>
    Property LocalPassword() As String
        Get
            Return _LocalPassword
        End Get
        Set(ByVal value As String)
            ' LocalPassword keeps the plain value as given; only the LocalPasswordEncrypted getter
            ' turns it into the hashed form.
            _LocalPassword = value
        End Set
    End Property
    ''' <summary>
    ''' Friendly name of customer for validating on request
    ''' </summary>
    Property Customername() As String
        Get
            Return _CustomerName
        End Get
        Set(ByVal value As String)
            _CustomerName = value
        End Set
    End Property
    Property Displayname() As String
        Get
            Return _Displayname
        End Get
        Set(ByVal value As String)
            _Displayname = value
        End Set
    End Property
End Class

End Namespace
