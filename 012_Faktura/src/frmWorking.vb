' Wait dialog that, once Initialize runs, shows a translated working title with an ellipsis and a
' please-wait caption.
Imports Syveza
Public Class frmWorking
#Region "Declarations"
    Private Delegate Sub dlgSub()
#End Region
#Region "Initialization"
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Public Sub Initialize()
        Me.Text = SharedSession.Session.Translate.GetText("WORKING") & "..."
        _lblCaption.Text = SharedSession.Session.Translate.GetText("PLEASEWAIT")
    End Sub
#End Region
End Class
