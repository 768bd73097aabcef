Namespace Entities
Public Class ItemLock
    Private _ItemId As Guid = Guid.Empty
    Private _LockedBy As String = String.Empty
    ''' <summary>
    ''' No initializer, so LockedDate reads as Date.MinValue until it is assigned.
    ''' </summary>
    Private _LockedDate As Date
    Private _session As Session
    Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    ReadOnly Property IsMe As Boolean
        Get
            ' Compares the session's current login with LockedBy ignoring case, so a lock held by
            ' "Admin" counts as mine for user "admin"; a LockedBy set to Nothing throws here.
            If _session.Users.CurrentUser.UserLogin.ToLower = _LockedBy.ToLower Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Property ItemId() As Guid
        Get
            Return _ItemId
        End Get
        Set(ByVal value As Guid)
            _ItemId = value
        End Set
    End Property
    Property LockedBy() As String
        Get
            Return _LockedBy
        End Get
        Set(ByVal value As String)
            _LockedBy = value
        End Set
    End Property
    Property LockedDate() As Date
        Get
            Return _LockedDate
        End Get
        Set(ByVal value As Date)
            _LockedDate = value
        End Set
    End Property
End Class

End Namespace
