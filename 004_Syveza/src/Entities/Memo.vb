' Holds one memo's data in memory: id, creation date, author id, a flag, a status id, subject and
' text. It also keeps the session it was built with, which turns UserId into a User on each read
' and persists the memo through Save. A Memo must therefore be constructed with a live session
' before either is used.
Imports Syveza.Invoices.Access

Namespace Entities
    Public Class Memo

  Dim _Id As Guid = Guid.Empty
  Dim _Created As Date
  Dim _UserId As Guid = Guid.Empty
  Dim _Flag As Integer = 0
  Dim _StatusId As Integer = 0
  Dim _Subject As String = String.Empty
  Dim _Message As String = String.Empty
  ''' <summary>
  ''' Assigned only in the constructor; both User and Save go through it.
  ''' </summary>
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
  Public Property Created() As Date
    Get
      Return _Created
    End Get
    Set(ByVal Value As Date)
      _Created = Value
    End Set
  End Property
  Public ReadOnly Property User() As User
    Get
      ' Looked up on every read and never cached, so a changed UserId shows on the next access.
      Return _session.Users.GetById(_UserId)
    End Get
  End Property
  Public Property UserId() As Guid
    Get
      Return _UserId
    End Get
    Set(ByVal Value As Guid)
      _UserId = Value
    End Set
  End Property
  Public Property Flag() As Integer
    Get
      Return _Flag
    End Get
    Set(ByVal Value As Integer)
      _Flag = Value
    End Set
  End Property
  Public Property StatusId() As Integer
    Get
      Return _StatusId
    End Get
    Set(ByVal Value As Integer)
      _StatusId = Value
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
  Public Property Message() As String
    Get
      Return _Message
    End Get
    Set(ByVal Value As String)
      _Message = Value
    End Set
  End Property
  Public Sub Save()
    _session.Memos.Save(Me)
  End Sub
End Class
End Namespace
