' Models a notification: a header with name, creator, message, deadline and mail-sent time, plus
' the users it goes to and the documents it points at. Each document is kept only as its Guid,
' with a flag for whether it must be read, and RemoveDocument and ContainsDocument match on that
' Guid. AddUser keeps the user list free of duplicates, while AddDocument appends without
' checking.
Namespace Entities
Public Class NotificationDocument
    Private _DocumentId As Guid = Guid.Empty
    Private _MustRead As Boolean = False

    Public Property DocumentId() As Guid
        Get
            Return _DocumentId
        End Get
        Set(ByVal value As Guid)
            _DocumentId = value
        End Set
    End Property
    Public Property MustRead() As Boolean
        Get
            Return _MustRead
        End Get
        Set(ByVal value As Boolean)
            _MustRead = value
        End Set
    End Property
End Class
Public Class NotificationHeader
    Private _Id As Guid = Guid.Empty
    Private _Name As String = String.Empty
    Private _CreatedBy As String = String.Empty
    ''' <summary>
    ''' Date fields without an initialiser start at Date's default value, in year 1, until they are
    ''' set.
    ''' </summary>
    Private _Created As Date
    Private _Deadline As Date
    Private _Message As String = String.Empty
    Private _MailsSent As Date

    Private _Documents As List(Of NotificationDocument) = New List(Of NotificationDocument)
    Private _Members As List(Of User) = New List(Of User)

    ''' <summary>
    ''' Duplicate detection relies on User's equality through List.Contains.
    ''' </summary>
    Public Sub AddUser(ByVal u As User)
        If _Members.Contains(u) = False Then
            _Members.Add(u)
        End If
    End Sub
    ''' <summary>
    ''' Remove on an absent user would also do nothing, so the Contains check changes no result.
    ''' </summary>
    Public Sub RemoveUser(ByVal u As User)
        If _Members.Contains(u) = True Then
            _Members.Remove(u)
        End If
    End Sub
    ''' <summary>
    ''' Stores only d.Id, so later changes to the document object don't affect the entry; d must not
    ''' be Nothing.
    ''' </summary>
    Public Sub AddDocument(ByVal d As Document, ByVal MustRead As Boolean)
        Dim nd As NotificationDocument = New NotificationDocument
        nd.DocumentId = d.Id
        nd.MustRead = MustRead
        _Documents.Add(nd)
    End Sub
    ''' <summary>
    ''' Finds the first entry with the document's Id and removes only that one; if the same document
    ''' was added twice, the other entry stays.
    ''' </summary>
    Public Sub RemoveDocument(ByVal d As Document)
        Dim nd As NotificationDocument = Nothing
        For Each dd As NotificationDocument In _Documents
            If dd.DocumentId = d.Id Then
                nd = dd
                Exit For
            End If
        Next
        If Not nd Is Nothing Then
            _Documents.Remove(nd)
        End If
    End Sub
    ''' <summary>
    ''' Compares Guids only, so any Document object with the same Id counts as contained.
    ''' </summary>
    Public Function ContainsDocument(ByVal d As Document) As Boolean
        For Each nd As NotificationDocument In _Documents
            If nd.DocumentId = d.Id Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Property Id() As Guid
        Get
            Return _Id
        End Get
        Set(ByVal value As Guid)
            _Id = value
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
    Public Property CreatedBy() As String
        Get
            Return _CreatedBy
        End Get
        Set(ByVal value As String)
            _CreatedBy = value
        End Set
    End Property
    Public Property Created() As Date
        Get
            Return _Created
        End Get
        Set(ByVal value As Date)
            _Created = value
        End Set
    End Property
    Public Property Deadline() As Date
        Get
            Return _Deadline
        End Get
        Set(ByVal value As Date)
            _Deadline = value
        End Set
    End Property
    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(ByVal value As String)
            _Message = value
        End Set
    End Property
    Public Property MailsSent() As Date
        Get
            Return _MailsSent
        End Get
        Set(ByVal value As Date)
            _MailsSent = value
        End Set
    End Property
End Class
End Namespace
