' Holds a list record with its own Guid, a parent Guid, creator, creation time, name and
' description, all plain fields set by the caller. Save passes the whole object to the session's
' SpLists, so storing and any Id handling happen there rather than here.
Imports System.Data.SqlClient

Namespace Entities
Public Class SpList
    ''' <summary>
    ''' A new list has Guid.Empty for both Id and ParentId until they are set.
    ''' </summary>
    Private _Id As Guid = Guid.Empty
    Private _ParentId As Guid = Guid.Empty
    Private _Created As Date
    Private _CreatedById As Guid = Guid.Empty
    Private _Name As String = String.Empty
    Private _Description As String = String.Empty

    Private _session As Session

    ''' <summary>
    ''' The session is kept only so Save can reach SpLists, so it must be set for Save to work.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    Public Sub Save()
        _session.SpLists.Save(Me)
    End Sub
    Public Property Id() As Guid
        Get
            Return _Id
        End Get
        Set(ByVal value As Guid)
            _Id = value
        End Set
    End Property
    Public Property ParentId() As Guid
        Get
            Return _ParentId
        End Get
        Set(ByVal value As Guid)
            _ParentId = value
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
    Public Property CreatedById() As Guid
        Get
            Return _CreatedById
        End Get
        Set(ByVal value As Guid)
            _CreatedById = value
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
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
End Class
End Namespace
