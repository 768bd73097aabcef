' Declares the class with an empty body, adding no members here.
Imports Syveza.SharedSession

Public Class frmFlowSelector
    Private _CreditorName As String = String.Empty
    Private _Flow As Syveza.Entities.StepflowProfile = Nothing

    Public Sub Initialize(CreditorName As String)
        Dim uglist As List(Of Syveza.BFOnline.Library.DTO.UserGroup)
        _CreditorName = CreditorName

        chkSetDefault.Visible = False

        ' A blank or whitespace-only name gives a plain title and keeps the checkbox hidden, since
        ' there is no creditor to update.
        If CreditorName.Trim <> "" Then
            Text = Session.Translate.GetText("CHOOSEFLOW") & " [" & CreditorName & "]"
            chkSetDefault.Text = Session.Translate.GetText("SETDEFULTCREDFLOW", CreditorName)

            ' Check if bookkeepers can edit flows and set default creditor flow
            If Session.Configuration.GetKeyValue("ADD_FLOW_BOOKKEEPER") = "1" Then
                chkSetDefault.Visible = True
            Else
                ' Otherwise allow it if the bookkeepers user group exists
                uglist = Session.ApiClient.UserGroups_Get()
                ' The name match is exact and case-sensitive, and any one matching group is enough
                ' to show the checkbox.
                For Each ug In uglist
                    If ug.Name = "Bogholdere" Then chkSetDefault.Visible = True
                Next
            End If
        Else
            Text = Session.Translate.GetText("CHOOSEFLOW")
            chkSetDefault.Visible = False
        End If

        btnOk.Text = Session.Translate.GetText("OK")
        btnCancel.Text = Session.Translate.GetText("CANCEL")

        FlowChooser.Initialize(CreditorName)

        SyveZa.BatchFlow4.Controls.Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Public ReadOnly Property SelectedProfile() As Syveza.Entities.StepflowProfile
        Get
            Return _Flow
        End Get
    End Property

    Private Sub SendSelected()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FlowChooser_onSelectProfile() Handles FlowChooser.onSelectProfile
        ' This path closes without saving a default, even if the checkbox is ticked.
        _Flow = FlowChooser.SelectedProfile
        SendSelected()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim NewCred As Syveza.BFOnline.Library.DTO.CreditorInfo
        ' Clicking OK with nothing selected does nothing and leaves the dialog open.
        If FlowChooser.SelectedProfile Is Nothing Then Exit Sub

        _Flow = FlowChooser.SelectedProfile

        If chkSetDefault.Checked Then
            NewCred = Session.Creditors.GetByName(_CreditorName)

            ' If no creditor has this name, the save is skipped silently and the dialog still
            ' returns the profile.
            If NewCred IsNot Nothing Then
                NewCred.FlowProfileId = _Flow.Id
                Session.Creditors.Save(NewCred)
            End If
        End If
        SendSelected()
    End Sub

    Private Sub frmFlowSelector_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub chkSetDefault_CheckedChanged(sender As Object, e As EventArgs) Handles chkSetDefault.CheckedChanged

    End Sub

End Class
