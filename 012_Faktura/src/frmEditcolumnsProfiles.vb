Imports Syveza.SharedSession
Imports Syveza.BFOnline.Library

Public Class frmEditcolumnsProfiles
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Initialize()
        ct.Initialize()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK saves all profiles through the session before closing; Cancel closes without saving
    ''' anything.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Session.EditColumnsProfiles.SaveAll()
        Me.Close()
    End Sub
End Class
