' Hosts the shortcut tree control and closes when the tree raises onClose or the user presses
' Escape.
Imports Syveza

Public Class frmShortcutTree

    Public Sub Initialize()
        Me.Text = SharedSession.Session.Translate.GetText("SHK_TREE")
        tree.initialize()
    End Sub

#Region " Events "

    Private Sub tree_onClose() Handles tree.onClose
        Me.Close()
    End Sub

#End Region


    Private Sub frmShortcutTree_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        ' F1 opens help keyed by this form's Name.
        If e.KeyCode = Keys.F1 Then Call SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
