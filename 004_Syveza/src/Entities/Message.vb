' Carries a message as one recipient sees it. It mixes header fields (header id, folder, read
' flag, recipient) with body fields (body id, sender, subject, text, to-all flag) and a message
' number. The session passed to the constructor resolves the sender on each read of Sender. It
' also supplies the recipient list, which is fetched by BodyId the first time RecipientList is
' called and then kept on the instance.
Imports Syveza.BFOnline.Library.DTO
Imports System.Data.SqlClient

Namespace Entities
    Public Class Message
  Dim _HeaderId As Guid = Guid.Empty
  Dim _BodyId As Guid = Guid.Empty
  Dim _FolderId As Guid = Guid.Empty
  Dim _Created As Date
  Dim _SenderId As Guid = Guid.Empty
  Dim _Subject As String = String.Empty
  Dim _Body As String = String.Empty
  Dim _IsRead As Boolean = False
  Dim _RecipientId As Guid = Guid.Empty
  Dim _ToAll As Boolean = False
  ''' <summary>
  ''' Stays Nothing until RecipientList first runs, and then serves as that method's cache.
  ''' </summary>
  Dim _RecipientList As List(Of CompanyUser)
  Dim _MessageNumber As Integer = 0
  Dim _session As Session


  Public Sub New(ByRef ses As Session)
    _session = ses
  End Sub
  Public Property MessageNumber() As Integer
    Get
      Return _MessageNumber
    End Get
    Set(ByVal value As Integer)
      _MessageNumber = value
    End Set
  End Property
  ''' <summary>
  ''' Loads on demand: the first call queries the session with the current BodyId and stores the
  ''' result. Later calls return that same list even if BodyId has changed since, so BodyId should
  ''' be set before the first call. If the session returns Nothing, the field stays Nothing and the
  ''' next call queries again.
  ''' </summary>
  Public Function RecipientList() As List(Of CompanyUser)

    If _RecipientList Is Nothing Then
      _RecipientList = _session.Messages.RecipientList(_BodyId)
    End If
    Return _RecipientList

  End Function
  Public Property ToAll() As Boolean
    Get
      Return _ToAll
    End Get
    Set(ByVal value As Boolean)
      _ToAll = value
    End Set
  End Property
    Public Property HeaderId() As Guid
        Get
            Return _HeaderId
        End Get
        Set(ByVal Value As Guid)
            _HeaderId = Value
        End Set
    End Property
    Public Property BodyId() As Guid
        Get
            Return _BodyId
        End Get
        Set(ByVal Value As Guid)
            _BodyId = Value
        End Set
    End Property
    Public Property FolderId() As Guid
        Get
            Return _FolderId
        End Get
        Set(ByVal Value As Guid)
            _FolderId = Value
        End Set
    End Property
    Public Property Created() As Date
        Get
            Return _Created
        End Get
        Set(ByVal Value As Date)
            _Created = Value
        End Set
    End Property
    ''' <summary>
    ''' Resolved through the session from SenderId on every read, not cached.
    ''' </summary>
    Public ReadOnly Property Sender() As User
        Get
            Return _session.Users.GetById(_SenderId)
        End Get
    End Property
    Public Property SenderId() As Guid
        Get
            Return _SenderId
        End Get
        Set(ByVal Value As Guid)
            _SenderId = Value
        End Set
    End Property
    Public Property Subject() As String
        Get
            Return _Subject
        End Get
        Set(ByVal Value As String)
            _Subject = Value
        End Set
    End Property
    Public Property Body() As String
        Get
            Return _Body
        End Get
        Set(ByVal Value As String)
            _Body = Value
        End Set
    End Property
    Public Property IsRead() As Boolean
        Get
            Return _IsRead
        End Get
        Set(ByVal Value As Boolean)
            _IsRead = Value
        End Set
    End Property
    Public Property RecipientId() As Guid
        Get
            Return _RecipientId
        End Get
        Set(ByVal Value As Guid)
            _RecipientId = Value
        End Set
    End Property
End Class
End Namespace
