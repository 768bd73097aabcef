' Describes a link that ties a stored document file (FileId) to another object and an owner, using
' plain settable fields and a lazily built Document. The Document method is the only behaviour: it
' builds the Document from FileId using the session passed in and caches it. The session given on
' the first successful call therefore decides which data is loaded.
Namespace Entities
  Public Class DocumentLink
    Private _Id As Guid = Guid.Empty
    Private _Created As Date
    Private _ObjectId As Guid = Guid.Empty
    Private _FileId As Guid = Guid.Empty
    Private _OwnerId As Guid = Guid.Empty
    Private _Document As Document = Nothing
    Private _Tag As String = String.Empty

    ' Load linked document on first use
    Public Function Document(ByRef session As Session) As Document
      ' A failed construction returns Nothing without caching, so the next call tries again. A
      ' FileId with no matching row still produces a Document with empty fields, and that Document
      ' is cached.
      If _Document Is Nothing Then
        Try
          Dim doc As Document = New Document(_FileId, session)
          If doc IsNot Nothing Then
            _Document = doc
            Return doc
          End If
          Return Nothing
        Catch ex As Exception
          Return Nothing
        End Try
      Else
        Return _Document
      End If
    End Function

    Public Property Tag() As String
      Get
        Return _Tag
      End Get
      Set(ByVal Value As String)
        _Tag = Value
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

    Public Property ObjectId() As Guid
      Get
        Return _ObjectId
      End Get
      Set(ByVal Value As Guid)
        _ObjectId = Value
      End Set
    End Property

    Public Property FileId() As Guid
      Get
        Return _FileId
      End Get
      Set(ByVal Value As Guid)
        _FileId = Value
      End Set
    End Property

    Public Property OwnerId() As Guid
      Get
        Return _OwnerId
      End Get
      Set(ByVal Value As Guid)
        _OwnerId = Value
      End Set
    End Property
  End Class
End Namespace
