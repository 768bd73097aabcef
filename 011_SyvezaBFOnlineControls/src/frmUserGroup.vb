' Edits one user group in a dialog: initialize loads the group into the member, feature and
' accounting controls, fills the text boxes and checkbox, and translates captions. Save writes
' every feature permission from ctFeatures, then stores the name, description and
' selective-accounting flag only when the name differs from the one captured at initialize or
' _Changed is set, and finally clears the group cache. Save runs both when the feature control
' raises onLeaveFeature and when OK is clicked, so initialize must run first.
Imports Syveza.Entities
Imports SyveZa.BatchFlow4.Controls.Helpers


Public Class frmUserGroup
    Private _Group As Usergroup
    ''' <summary>
    ''' Name captured at initialize; Save compares the name box against it to detect a rename.
    ''' </summary>
    Private _OrgName As String = String.Empty
    Private _DescriptionChanged As Boolean = False
    Private _Changed As Boolean = False ' True when entering description to search for changes



    Public Sub initialize(ByVal Group As Usergroup)
        ' Save group to local variable
        _Group = Group
        Me.Text = Group.Name
        ' Initialize controls
        ctGroup.Initialize(Group)
        ctFeatures.Initialize(FeatureType.APPLICATION)
        ctFeatures.ShowGroupAccess(Group)

        ' Set captions
        SetCaptions()
        ' Set texts
        txtName.Text = Group.Name
        txtDescription.Text = Group.Description
        chkNoUseSelAcc.Checked = Group.NoSelectivAccounting
        _OrgName = Group.Name

        ' Without session-wide selective accounting the whole tab is removed; otherwise a group
        ' that opts out only has the accounting control hidden.
        If Session.Accounting.SelectiveAccounting = True Then
            If Group.NoSelectivAccounting = False Then
                ctAccounting.Visible = True
                ctAccounting.Initialize(Group.Id)
            Else
                ctAccounting.Visible = False
            End If
        Else
            TabControl1.TabPages.Remove(TabAccounting)
        End If

        ' Autosize the form
        FormHelper.SizeToScale(Me)
    End Sub

    Private Sub SetCaptions()
        Me.Text = _Group.Name
        TabPage1.Text = Session.Translate.GetText("MEMBERS")
        TabPage2.Text = Session.Translate.GetText("SECURITY")
        TabPage3.Text = Session.Translate.GetText("DESCRIPTION")
        TabAccounting.Text = Session.Translate.GetText("ACCOUNTING")
        btnOk.Text = Session.Translate.GetText("OK")
        lblNoSelAcc.Text = Session.Translate.GetText("SELECTIV_ACCOUNTING_NO", "Don't use Selective accounting")
    End Sub

    Private Sub frmUserGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Keys.F1 Then
            Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub

    ' Saves a group
    Private Sub Save()

        ' Save security features
        For Each l As Feature In ctFeatures.GetFeatures
            ' Permissions are written on every Save, whether or not the group fields changed.
            Session.AccessControl.SetFeatureGroupPermission(_Group.Id, l)
        Next

        ' Save group info
        If _OrgName <> txtName.Text Or _Changed = True Then
            _Group.Name = txtName.Text.Trim
            _Group.Description = txtDescription.Text
            _Group.NoSelectivAccounting = chkNoUseSelAcc.Checked
            Session.AccessControl.Usergroups.Save(_Group)
        End If

        ' Clear usergroup cache
        Session.AccessControl.Usergroups.ClearCache()
    End Sub

    Private Sub ctFeatures_onLeaveFeature() Handles ctFeatures.onLeaveFeature
        Save()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Save the group
        Save()

        ' Close the form
        Me.Close()
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' The title follows the typed name live, before anything is saved.
        Me.Text = txtName.Text
    End Sub

    Private Sub txtDescription_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescription.Enter
        ' Focusing the description box is enough to make the next Save write the group fields.
        _Changed = True


    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescription.TextChanged

    End Sub


    Private Sub chkNoUseSelAcc_CheckedChanged(sender As Object, e As EventArgs) Handles chkNoUseSelAcc.CheckedChanged
        _Changed = True


        ' Follows the same rule as initialize, loading the accounting control again each time the
        ' box is unchecked.
        If chkNoUseSelAcc.Checked = False Then
            ctAccounting.Visible = True
            ctAccounting.Initialize(_Group.Id)
        Else
            ctAccounting.Visible = False
        End If

    End Sub

    Private Sub frmUserGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
