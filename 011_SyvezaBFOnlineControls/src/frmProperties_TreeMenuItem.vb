' A properties window for one tree menu item, titled with its label, that hands editing to
' CtrlProperties_TreeItem1. Escape closes it and F1 opens help.
Imports SharedSession

Public Class frmProperties_TreeMenuItem

    Public Sub Initialize(ByVal Item As Syveza.Entities.TreeMenuItem)
        Me.Text = Item.Label
        Me.CtrlProperties_TreeItem1.Initialize(Item)
    End Sub

    Private Sub frmProperties_TreeMenuItem_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then Session.AppHelp.Displayhelp(Me.Name)
    End Sub

End Class
