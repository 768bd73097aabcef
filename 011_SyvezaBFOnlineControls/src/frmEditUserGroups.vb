''' <summary>
''' Hosts the ctGroups control. Initialize loads ctGroups, then sets the translated title, then
''' scales the form through FormHelper. Escape closes the form, and F1 opens help for this form's
''' name.
''' </summary>
Public Class frmEditUserGroups
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Initialize()
        ctGroups.Initialize()
        SetCaptions()
        Global.SyveZa.BatchFlow4.Controls.Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Private Sub SetCaptions()
        Me.Text = SharedSession.Session.Translate.GetText("GROUPS")
    End Sub

    Private Sub frmEditUserGroups_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
