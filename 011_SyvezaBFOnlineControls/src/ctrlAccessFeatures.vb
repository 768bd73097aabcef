' Builds a stacked list of per-feature access rows for one feature type and relays each row's
' leave event to this control's own onLeaveFeature. Initialize must run first, because it sets the
' captions and fills _Controls, which ShowGroupAccess, ShowObjectAccess and GetFeatures then walk.
' ShowObjectAccess fetches one group's permissions on one object from the API and gives each row
' its matching record, or clears the row.
Imports DevExpress.XtraEditors.Filtering.Templates
Imports Syveza.BFOnline.Library.DTO
Imports Syveza.Entities
Public Class ctrlAccessFeatures

    ''' <summary>
    ''' Rows in creation order. The list stays empty until Initialize runs, so the public methods do
    ''' nothing before then.
    ''' </summary>
    Private _Controls As New List(Of Control)

    Public Event onLeaveFeature()

    Public Sub Initialize(ByVal FeatureType As FeatureType)
        LoadCaptions()
        Loadfeatures(FeatureType)
    End Sub

    Private Sub LoadCaptions()
        lblCreate.Text = SharedSession.Session.Translate.GetText("ACCESS_CREATE")
        lblDelete.Text = SharedSession.Session.Translate.GetText("ACCESS_DELETE")
        lblExecute.Text = SharedSession.Session.Translate.GetText("ACCESS_EXECUTE")
        lblRead.Text = SharedSession.Session.Translate.GetText("ACCESS_READ")
        lblWrite.Text = SharedSession.Session.Translate.GetText("ACCESS_WRITE")
    End Sub

    Private Sub Loadfeatures(ByVal FeatureType As FeatureType)
        Dim iCount As Integer = 0
        For Each ft As Feature In SharedSession.Session.Features.Items
            ' Only enabled features of the requested type get a row.
            If FeatureType = ft.Type And ft.Enabled Then
                Dim af As New ctrlAccessFeature
                AddHandler af.onLeaveFeature, AddressOf LeaveFeature
                af.Initialize(ft)
                PanelFeatures.Controls.Add(af)
                af.Top = 0
                af.Dock = DockStyle.Top
                af.Visible = True
                _Controls.Add(af)
                ' Only the first row created gets the bottom line, and iCount serves only this
                ' test.
                If iCount = 0 Then af.ShowBottomLine = True
                iCount += 1
            End If
        Next
    End Sub

    Private Sub LeaveFeature()
        RaiseEvent onLeaveFeature()
    End Sub

    Public Sub ShowGroupAccess(Group As Entities.Usergroup)
        For Each c As ctrlAccessFeature In _Controls
            c.ShowGroupAccess(Group)
        Next
    End Sub

    ''' <summary>
    ''' Linear search that returns the first permission whose FeatureId matches, or Nothing. It has
    ''' no As clause, so its declared return type is Object.
    ''' </summary>
    Private Function FindPermission(ByVal featureId As Guid, permissions As List(Of PermissionGroupInfo))
        For Each prm As PermissionGroupInfo In permissions
            If prm.FeatureId = featureId Then Return prm
        Next
        Return Nothing
    End Function

    Public Sub ShowObjectAccess(ByVal ObjectId As Guid, ByVal Group As Entities.Usergroup)
        ' There is one API call per invocation. If it returns Nothing, every row is cleared.
        Dim prms As List(Of PermissionGroupInfo) = SharedSession.Session.ApiClient.Permissions_GetByObjectAndGroup(ObjectId, Group.Id)
        For Each ctrl As ctrlAccessFeature In _Controls
            Dim feature As Feature = ctrl.Feature
            If prms IsNot Nothing Then
                Dim prm As PermissionGroupInfo = FindPermission(feature.Id, prms)
                If prm IsNot Nothing Then
                    ctrl.ShowObjectAccess(prm)
                Else
                    ctrl.ClearAccess()
                End If
            Else
                ctrl.ClearAccess()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns a new list of the rows' features in _Controls order.
    ''' </summary>
    Public Function GetFeatures() As List(Of Feature)
        Dim l As New List(Of Feature)
        For Each c As ctrlAccessFeature In _Controls
            l.Add(c.Feature)
        Next
        Return l
    End Function

End Class
