''' <summary>
''' Lists every enabled user in a checkable list view and keeps the session's user list for the Guid
''' given to Initialize in step with the check marks.
''' </summary>
Public Class ctrlUserList
    Private _ObjectId As System.Guid = System.Guid.Empty

    ''' <summary>
    ''' Rows must exist before LoadCheckMarks can tick them; items are appended, so calling again
    ''' duplicates rows.
    ''' </summary>
    Public Sub Initialize(ObjectId As Guid)
        _ObjectId = ObjectId
        SetCaptions()
        LoadUsers()
        LoadCheckMarks()
    End Sub

    Private Sub LoadUsers()
        Dim UL As List(Of Syveza.Entities.User) = SharedSession.Session.Users.Items()
        For Each U As Syveza.Entities.User In UL
            If U.Enabled Then
                Dim LWI As ListViewItem = lw.Items.Add(U.DisplayName)
                LWI.SubItems.Add(U.login)
                LWI.Tag = U
            End If
        Next
    End Sub

    Private Sub LoadCheckMarks()
        ' Disabled members have no row and are skipped; each tick raises lw_ItemChecked, which
        ' passes them to UserList.Add.
        For Each U As Syveza.Entities.User In SharedSession.Session.UserList.Items(_ObjectId)
            For Each item As ListViewItem In lw.Items
                Dim UI As Syveza.Entities.User = item.Tag
                If UI.Id = U.Id Then
                    item.Checked = True
                End If
            Next
        Next
    End Sub

    Private Sub SetCaptions()
    End Sub

    Private Sub lw_ItemChecked(sender As Object, e As System.Windows.Forms.ItemCheckedEventArgs) Handles lw.ItemChecked
        Dim U As Syveza.Entities.User = e.Item.Tag
        ' Tag holds the User stored by LoadUsers.
        If e.Item.Checked Then
            SharedSession.Session.UserList.Add(_ObjectId, U.Id)
        Else
            SharedSession.Session.UserList.Remove(_ObjectId, U.Id)
        End If
    End Sub
End Class
