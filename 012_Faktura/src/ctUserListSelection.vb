' Shows the enabled users as a checkable list and keeps Session.UserList, the set of users
' attached to one object id, in step with the checkboxes. Initialize must run first: it fills the
' list, checks users already attached and stores the id that later writes use. Interaction
' handlers set _Loadingcomplete, after which ItemChecked adds or removes the user.
Imports Syveza.SharedSession
Imports Syveza.Entities

Public Class ctUserListSelection
    Private _ObjectId As Guid = Guid.Empty
    Private _Loadingcomplete As Boolean = False

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Sub Initialize(ByVal ObjectId As Guid)
        colLogin.Text = Session.Translate.GetText("USERLOGIN")
        ColName.Text = Session.Translate.GetText("NAME")
        btnSelectAll.Text = Session.Translate.GetText("SELECT_ALL")

        lw.CheckBoxes = True
        _ObjectId = ObjectId
        ' Only Contains is used on this Hashtable, so a user counts as attached when its Id is a
        ' key.
        Dim UserList As Hashtable = Session.UserList.ItemsAsIdList(ObjectId)
        For Each user As User In Session.Users.Items()
            ' Disabled users never appear, so this control cannot add or remove them even if they
            ' are attached.
            If user.Enabled Then
                Dim LwItem As ListViewItem = lw.Items.Add(user.DisplayName)
                LwItem.SubItems.Add(user.login)
                ' ItemChecked reads the User back from Tag to get its Id.
                LwItem.Tag = user
                LwItem.ImageIndex = 0
                LwItem.StateImageIndex = 0
                If UserList.Contains(user.Id) Then
                    LwItem.Checked = True
                Else
                    LwItem.Checked = False
                End If
            End If
        Next
    End Sub

    Private Sub lw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lw.Click, lw.MouseDown
        _Loadingcomplete = True
    End Sub

    Private Sub lw_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lw.ItemChecked
        ' Checking items inside Initialize raises ItemChecked too, so changes are ignored until
        ' the first click, key press or Select All; otherwise loading would write every user back to
        ' Session.UserList.
        If Not _Loadingcomplete Then Exit Sub
        Dim User As User = CType(e.Item.Tag, User)
        If e.Item.Checked Then
            Session.UserList.Add(_ObjectId, User.Id)
        Else
            Session.UserList.Remove(_ObjectId, User.Id)
        End If
    End Sub

    Private Sub lw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lw.KeyDown
        _Loadingcomplete = True
        ' Ctrl+A checks every item, the same as the Select All button.
        If e.Control And e.KeyCode = Keys.A Then
            SelectAll()
        End If
    End Sub

    Private Sub lw_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lw.SelectedIndexChanged

    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        SelectAll()
    End Sub

    Private Sub SelectAll()
        _Loadingcomplete = True
        Me.Cursor = Cursors.WaitCursor
        ' _Loadingcomplete is already set above, so each item that becomes checked raises
        ' ItemChecked and is added to Session.UserList one call at a time.
        For Each Item As ListViewItem In lw.Items
            Item.Checked = True
        Next
        Me.Cursor = Cursors.Default
    End Sub
End Class
