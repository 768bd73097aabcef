' Records where a message sits for one recipient: its own id, the recipient id, the message id,
' the folder id and whether it has been read. Every id starts as Guid.Empty and IsRead as False
' until set. Save passes the whole object to the session's header store, so what is saved is
' whatever has been set by then.
Imports Syveza.BFOnline.Library.DTO
Imports System.Data.SqlClient

Namespace Entities
    Public Class MessageHeader
  Dim _Id As Guid = Guid.Empty
  Dim _RecipientId As Guid = Guid.Empty
  Dim _MessageId As Guid = Guid.Empty
  Dim _FolderId As Guid = Guid.Empty
  Dim _IsRead As Boolean = False
  Dim _session As Session
  Public Sub New(ByRef ses As Session)
    _session = ses
  End Sub
  Public Property Id() As Guid
    Get
      Return _Id
    End Get
    Set(ByVal Value As Guid)
      _Id = Value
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
  Public Property MessageId() As Guid
    Get
      Return _MessageId
    End Get
    Set(ByVal Value As Guid)
      _MessageId = Value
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
  Public Property IsRead() As Boolean
    Get
      Return _IsRead
    End Get
    Set(ByVal Value As Boolean)
      _IsRead = Value
    End Set
  End Property
  Public Sub Save()
    _session.MessageHeaders.Save(Me)
  End Sub
End Class
End Namespace
