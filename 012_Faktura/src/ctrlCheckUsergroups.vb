Imports Syveza.Entities

''' <summary>
''' Check-box list of the session's user groups; raises onSelect or onDeSelect when the user checks
''' or unchecks a row.
''' </summary>
Public Class ctrlCheckUsergroups

    Public Event onSelect(ByVal Group As Syveza.Entities.Usergroup)
    Public Event onDeSelect(ByVal Group As Syveza.Entities.Usergroup)

    ''' <summary>
    ''' Set while Initialize fills the list or CheckGroup checks a row, so the check handler raises no
    ''' event for that change.
    ''' </summary>
    Dim _DisableEvents As Boolean = False

    ''' <summary>
    ''' Each item's Tag holds its Usergroup, which CheckGroup, the check handler and CheckGroups
    ''' read back.
    ''' </summary>
    Public Sub Initialize()
        lw.Items.Clear()
        _DisableEvents = True
        For Each grp As Syveza.Entities.Usergroup In Syveza.SharedSession.Session.AccessControl.Usergroups.Groups
            Dim lwi As ListViewItem

            lwi = lw.Items.Add(grp.Name)
            lwi.Tag = grp
        Next
        _DisableEvents = False
    End Sub

    ''' <summary>
    ''' Matches by Id, not by reference, and checks only the first match. A group not in the list
    ''' changes nothing, and no row is unchecked.
    ''' </summary>
    Public Sub CheckGroup(ByVal Group As Syveza.Entities.Usergroup)
        For Each lwi As ListViewItem In lw.Items
            Dim grp As Syveza.Entities.Usergroup = lwi.Tag
            If (grp.Id.Equals(Group.Id)) Then
                _DisableEvents = True
                lwi.Checked = True
                _DisableEvents = False
                Exit For
            End If
        Next
    End Sub

    Public Sub CheckGroup(ByVal GroupId As Guid)
        CheckGroup(Syveza.SharedSession.Session.AccessControl.Usergroups.GetGroup(GroupId))
    End Sub

    Private Sub lw_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lw.ItemChecked
        If _DisableEvents Then Exit Sub

        Dim lwi As ListViewItem = e.Item
        If lwi.Checked Then
            RaiseEvent onSelect(lwi.Tag)
        Else
            RaiseEvent onDeSelect(lwi.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Returns the checked groups in list order, or an empty list when none is checked.
    ''' </summary>
    Public Function CheckGroups() As List(Of Syveza.Entities.Usergroup)
        Dim result As New List(Of Syveza.Entities.Usergroup)

        For Each lwi As ListViewItem In lw.Items
            If lwi.Checked Then result.Add(lwi.Tag)
        Next

        Return result
    End Function

    Private Sub lw_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lw.Resize
        lw.Columns(0).Width = lw.Width - 20
    End Sub

End Class
