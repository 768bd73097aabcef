' Lists user groups and hands the chosen one to ctAccess, which shows that group's access rights
' on a single object. Initialize must run first: it stores the object id, sets ctAccess up for
' object features, and then fills the list. Clicks and selection changes both go through
' ShowGroup, which records the group and passes it to ctAccess with the stored id. A leave event
' from ctAccess is raised again so the host can react to it.
#Region " Imports "
Imports Syveza.BFOnline.Library
Imports Syveza.Entities
#End Region

Public Class ctrlObjectSecurity

#Region " Class fields "
    Private _ObjectId As Guid = Guid.Empty
    Private _SelectedGroup As Usergroup
#End Region

#Region " Class events "
    Public Event onLeaveFeature()
#End Region

    Public Sub Initialize(ObjectId As Guid)
        _ObjectId = ObjectId
        ctAccess.Initialize(FeatureType.OBJECT)
        LoadGroups()
    End Sub

#Region " Public properties "
    Public ReadOnly Property SelectedGroup() As Usergroup
        Get
            Return _SelectedGroup
        End Get
    End Property
#End Region

#Region " Private methods "
    ''' <summary>
    ''' Any parse exception is turned into Guid.Empty, so a malformed configured value yields an id
    ''' that no real group is expected to match.
    ''' </summary>
    Private Function GetGuidFromString(value As String) As Guid
        Dim origguid As Guid
        Try
            origguid = New Guid(value)
        Catch ex As Exception
            origguid = Guid.Empty
        End Try
        Return origguid
    End Function

    Private Sub LoadGroups()
        lwGroups.Items.Clear()
        Dim Groups = Session.AccessControl.Usergroups.Groups.OrderBy(Function(g) g.Name).ToList

        ' November First in case of other customer must be filtered from here.
        For Each g As Usergroup In Groups
           Dim adminGroupGuid As Guid = GetGuidFromString(Session.Configuration.GetKeyValue("NovemberFirst_AdminGroup"))
           Dim paymentGroupGuid As Guid = GetGuidFromString(Session.Configuration.GetKeyValue("NovemberFirst_PaymentGroup"))
           ' If the customer flag is set, every group is listed. Otherwise, groups whose Id equals
           ' either configured admin or payment group id are skipped.
           If (Session.Users.CustomerUsesNovemberFirst Or
              (Not Session.Users.CustomerUsesNovemberFirst AndAlso (g.Id <> adminGroupGuid _
                                                             AndAlso g.Id <> paymentGroupGuid))) Then
              Dim lwg = lwGroups.Items.Add(g.Name)
              lwg.StateImageIndex = 0
              lwg.ImageIndex = 0
              ' The Usergroup is kept in Tag so that ShowGroup can read it back from the selected
              ' item.
              lwg.Tag = g
           End If
        Next


        ' Selects the first group after loading, so one group is active without a click.
        If lwGroups.Items.Count > 0 Then lwGroups.Items(0).Selected = True
    End Sub
#End Region

    Private Sub lwGroups_Click(sender As Object, e As EventArgs) Handles lwGroups.Click
        ShowGroup()
    End Sub

    Private Sub lwGroups_Resize(sender As Object, e As EventArgs) Handles lwGroups.Resize
        ' Keeps the single column at the list width minus 20 pixels.
        lwGroups.Columns(0).Width = lwGroups.Width - 20
    End Sub

    Private Sub lwGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lwGroups.SelectedIndexChanged
        ShowGroup()
    End Sub

    Private Sub ShowGroup()
        ' With nothing selected, the previous group and its access display stay as they are.
        If lwGroups.SelectedItems.Count = 0 Then Exit Sub
        Dim ug As Usergroup = CType(lwGroups.SelectedItems(0).Tag, Usergroup)
        _SelectedGroup = ug
        ctAccess.ShowObjectAccess(_ObjectId, ug)
    End Sub

    Private Sub ctAccess_onLeaveFeature() Handles ctAccess.onLeaveFeature
        RaiseEvent onLeaveFeature()
    End Sub
End Class
