''' <summary>
''' Loads the features control at run time only, skipping it in the designer.
''' </summary>
Public Class frmAdminFeatures
    Private Sub frmAdminFeatures_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            ctFeatures.LoadFeatures()
        End If
    End Sub
End Class
