Imports Syveza.Entities

''' <summary>
''' Access user list for defined object
''' </summary>
''' <remarks></remarks>
Public Class UserList
    ''' <summary>
    ''' Session shared with the caller; its Invoices member runs the procedures and its Users member
    ''' resolves ids to cached users.
    ''' </summary>
    Private _session As Session

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Sub Add(ByVal ObjectId As Guid, ByVal UserId As Guid)
        Dim p As New List(Of QueryParameter)
        p.Add(New QueryParameter("@ObjectId", DbType.Guid, ObjectId))
        p.Add(New QueryParameter("@UserId", DbType.Guid, UserId))

        _session.Invoices.ExecuteSp("p_UserList_Save", p)
    End Sub

    ''' <summary>
    ''' Unlinks the user from the object through p_UserList_Delete, using the same two parameters as
    ''' Add.
    ''' </summary>
    Public Sub Remove(ByVal ObjectId As Guid, ByVal UserId As Guid)
        Dim p As New List(Of QueryParameter)
        p.Add(New QueryParameter("@ObjectId", DbType.Guid, ObjectId))
        p.Add(New QueryParameter("@UserId", DbType.Guid, UserId))

        _session.Invoices.ExecuteSp("p_UserList_Delete", p)
    End Sub

    ''' <summary>
    ''' Returns the users linked to ObjectId by resolving each stored UserId through the session's
    ''' user cache. An object with no rows gives an empty list, and an id that cache does not know
    ''' adds Nothing.
    ''' </summary>
    Public Function Items(ByVal ObjectId As Guid) As List(Of User)
        Dim p As New List(Of QueryParameter)
        p.Add(New QueryParameter("@ObjectId", DbType.Guid, ObjectId))

        Dim ds As New DataResult("p_UserList_Get", p, QueryDestination.Local, _session)
        Dim c As New List(Of User)

        If ds.HasData Then
            For Each dr As DataRow In ds.Ds.Tables(0).Rows
                c.Add(_session.Users.GetById(CType(dr("UserId"), Guid)))
            Next
        End If

        Return c
    End Function

    ''' <summary>
    ''' Key and value are both the user Id, so the table works as a set for membership tests. A
    ''' repeated id makes Hashtable.Add throw.
    ''' </summary>
    Public Function ItemsAsIdList(ByVal ObjectId As Guid) As Hashtable
        Dim c As New Hashtable

        For Each u As User In Items(ObjectId)
            c.Add(u.Id, u.Id)
        Next

        Return c
    End Function
End Class
