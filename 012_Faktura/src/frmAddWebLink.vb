Imports Entities = Syveza.Entities
Imports Syveza.SharedSession
Public Class frmAddWebLink
    Public Sub Initialize(ByVal Item As Entities.WebLink)
        ' The control is filled before the caption is set, and the caption is always the
        ' translated add text, even when an existing item is passed in.
        ctWebLink.Initialize(Item)
        Me.Text = Session.Translate.GetText("ADD_WEBLINK")
    End Sub

    Private Sub ctWebLink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctWebLink.Load

    End Sub

    ''' <summary>
    ''' The control's close event counts as a cancel.
    ''' </summary>
    Private Sub ctWebLink_onClose() Handles ctWebLink.onClose
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ctWebLink_OnOK() Handles ctWebLink.OnOK
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmAddWebLink_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            ' Unlike some sibling dialogs, Escape sets Cancel explicitly before closing, matching
            ' the control's close event.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub
End Class
