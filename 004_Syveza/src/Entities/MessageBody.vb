' Holds message content with no recipient or folder data: id, creation date, sender id, subject,
' text and a to-all flag. The session from the constructor is kept only to resolve the sender,
' which Sender looks up from SenderId on every read rather than caching.
Imports Syveza.BFOnline.Library.DTO
Imports System.Data.SqlClient

Namespace Entities
Public Class MessageBody
  Dim _Id As Guid = Guid.Empty
  Dim _Created As Date
  Dim _SenderId As Guid = Guid.Empty
  Dim _Subject As String = String.Empty
  Dim _Body As String = String.Empty
  ''' <summary>
  ''' False unless set; nothing in this class reads it apart from the property.
  ''' </summary>
  Dim _ToAll As Boolean = False
  Dim _session As Session

  Public Sub New(ByRef ses As Session)
    _session = ses
  End Sub
  Public Property ToAll() As Boolean
    Get
      Return _ToAll
    End Get
    Set(ByVal value As Boolean)
      _ToAll = value
    End Set
  End Property
  Public Property Id() As Guid
    Get
      Return _Id
    End Get
    Set(ByVal Value As Guid)
      _Id = Value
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
End Class
End Namespace
