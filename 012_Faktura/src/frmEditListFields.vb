''' <summary>
''' Holds the list-field setup control; Initialize forwards to that control, and both load handlers
''' do nothing.
''' </summary>
Public Class frmEditListFields

    Public Sub Initialize()
        CtrlListFieldsSetup1.Initialize()
    End Sub

    Private Sub frmEditListFields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub CtrlListFieldsSetup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtrlListFieldsSetup1.Load

    End Sub
End Class
