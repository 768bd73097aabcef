' Lets a user edit one group's membership by moving users between a list of all users and a list
' view of the group's members. Initialize must run first: it stores the group and fills both
' lists. Adding or removing a user changes the group object, asks the API client to validate that
' user's membership, and then rebuilds the member list from the group.
Option Strict Off
Option Explicit On
Public Class ctrlUserGroup

#Region "Private variables"

    ''' <summary>
    ''' Set only by Initialize, and the other methods dereference it, so Initialize must be called
    ''' before any list events are handled.
    ''' </summary>
    Private _Group As Syveza.Entities.Usergroup = Nothing

#End Region

    Public Sub Initialize(ByVal Group As Syveza.Entities.Usergroup)
        _Group = Group
        AllUsers.ShowUsers() ' Load list of users
        LoadUsers()          ' Load selected users for the selected group
    End Sub

    Private Sub lwSel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lwSel.DoubleClick
        RemoveUser()
    End Sub

    Private Sub lwSel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lwSel.Resize
        ' Sizes the first column to the list width minus 20, so a 300-wide list gets a 280-wide
        ' column.
        lwSel.Columns(0).Width = lwSel.Width - 20
    End Sub

    Private Sub LoadUsers()
        Dim li As ListViewItem
        lwSel.Items.Clear()

        For Each u As Syveza.Entities.User In _Group.Members
            If Not u Is Nothing Then
                ' Service users are hidden unless the current login is "syveza", in which case
                ' every non-null member is shown.
                If SharedSession.Session.Users.CurrentUser.UserInfo.Login = "syveza" Or Not u.ServiceUser Then
                    li = lwSel.Items.Add(u.DisplayName)
                    li.ImageIndex = 0
                    li.StateImageIndex = 0
                    li.Tag = u      ' Pass user to list item
                End If
            End If
        Next
    End Sub

    Private Sub AddUser()
        If Not AllUsers.SelectedUser Is Nothing Then
            Dim li As ListViewItem
            ' Exits if the selected user is already a listed tag (compared with Equals), so a
            ' member is never added twice.
            For Each li In lwSel.Items
                If li.Tag.Equals(AllUsers.SelectedUser) Then Exit Sub
            Next

            li = lwSel.Items.Add(AllUsers.SelectedUser.DisplayName)
            li.ImageIndex = 0
            li.StateImageIndex = 0
            li.Tag = AllUsers.SelectedUser   ' Pass user to list item

            _Group.AddMember(AllUsers.SelectedUser.Id)
            SharedSession.Session.ApiClient.ValidateGroupMembership(AllUsers.SelectedUser.Id)
            ' Rebuilding from the group replaces the item added above, so the list matches the
            ' group's members.
            LoadUsers()
        End If
    End Sub

    Private Sub RemoveUser()
        ' Only the first selected item is removed, even when several are selected.
        If lwSel.SelectedItems.Count = 0 Then Exit Sub

        Dim li As ListViewItem = lwSel.SelectedItems(0)
        Dim user As Syveza.Entities.User = li.Tag
        _Group.RemoveMember(user.Id)
        SharedSession.Session.ApiClient.ValidateGroupMembership(user.Id)
        lwSel.Items.Remove(li)
        LoadUsers()
    End Sub

    Private Sub AllUsers_DoubleClick(sender As Object, e As EventArgs) Handles AllUsers.DoubleClick
        AddUser()
    End Sub

    ''' <summary>
    ''' Both double-click and this selection event call AddUser, which skips users already listed.
    ''' </summary>
    Private Sub AllUsers_onUserSeleted() Handles AllUsers.onUserSeleted
        AddUser()
    End Sub
End Class
