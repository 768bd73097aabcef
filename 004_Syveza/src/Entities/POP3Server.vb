Namespace Entities
''' <summary>
''' Connection settings for one POP3 mailbox and the folder id it is linked to. A new entry starts
''' with Enabled False and KeepOnServer True.
''' </summary>
Public Class POP3Server
    ''' <summary>
    ''' Id stays Guid.Empty until a caller assigns it, because this class never generates an id
    ''' itself.
    ''' </summary>
    Private _Id As Guid = Guid.Empty
    Private _Description As String = String.Empty
    Private _Name As String = String.Empty
    Private _Server As String = String.Empty
    Private _Username As String = String.Empty
    Private _Password As String = String.Empty
    ''' <summary>
    ''' FolderId also starts as Guid.Empty, so a new entry has no folder link until one is set. The
    ''' setter takes any Guid without checking that the folder exists.
    ''' </summary>
    Private _FolderId As Guid = Guid.Empty
    Private _Enabled As Boolean = False
    Private _KeepOnServer As Boolean = True

    ''' <summary>
    ''' Holds the session so Save can reach its POP3Servers collection. It is assigned only in the
    ''' constructor and never replaced.
    ''' </summary>
    Private _session As Session

    ''' <summary>
    ''' Although the parameter is ByRef, the constructor only copies the reference into _session and
    ''' never assigns ses. The caller's variable is therefore left unchanged.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    ''' <summary>
    ''' Persistence goes through the session's POP3Servers collection. This class has no database
    ''' code of its own.
    ''' </summary>
    Public Sub Save()
        ' Save hands over this instance itself, not its separate field values. If the constructor
        ' received Nothing, this line throws a NullReferenceException.
        _session.POP3Servers.Save(Me)
    End Sub
    Public Property Id() As Guid
        Get
            Return _Id
        End Get
        Set(ByVal value As Guid)
            _Id = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Public Property Server() As String
        Get
            Return _Server
        End Get
        Set(ByVal value As String)
            _Server = value
        End Set
    End Property
    Public Property Username() As String
        Get
            Return _Username
        End Get
        Set(ByVal value As String)
            _Username = value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property
    Public Property FolderId() As Guid
        Get
            Return _FolderId
        End Get
        Set(ByVal value As Guid)
            _FolderId = value
        End Set
    End Property
    ''' <summary>
    ''' Setting Enabled does not call Save, and neither does any other setter in this class. Changes
    ''' are written only through an explicit Save call.
    ''' </summary>
    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal value As Boolean)
            _Enabled = value
        End Set
    End Property
    Public Property KeepOnServer() As Boolean
        Get
            Return _KeepOnServer
        End Get
        Set(ByVal value As Boolean)
            _KeepOnServer = value
        End Set
    End Property
End Class
End Namespace
