' Edits per-group feature permissions for one object through ctAccess. Initialize stores the
' object id that SavePermissions later uses. Saving runs both when the user leaves a feature in
' the control and when Save is clicked.
Imports SharedSession

Public Class frmObjectPermissions

    Private _ObjectId As Guid

    Public Sub Initialize(ByVal ObjectId As Guid)
        Me._ObjectId = ObjectId
        Me.ctAccess.Initialize(ObjectId)
        Me.btnSave.Text = Session.Translate.GetText("SAVE")
    End Sub

    Private Sub ctAccess_onLeaveFeature() Handles ctAccess.onLeaveFeature
        SavePermissions()
    End Sub

    Private Sub SavePermissions()
        Dim group As Entities.Usergroup
        group = ctAccess.SelectedGroup
        ' When no group is selected, nothing is written.
        If group Is Nothing Then Return

        ' One call per feature, so every feature of the selected group is written, including
        ' unchanged ones.
        For Each ofeature As Entities.Feature In Me.ctAccess.ctAccess.GetFeatures
            Session.AccessControl.SetFeatureObjectPermission(_ObjectId, group.Id, ofeature)
        Next ' Loop for features
    End Sub

    Private Sub frmObjectPermissions_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        ' F1 opens help keyed by the form's Name.
        If e.KeyCode = Keys.F1 Then Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SavePermissions()
    End Sub
End Class
