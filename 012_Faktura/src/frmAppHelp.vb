Imports Syveza.SharedSession
Public Class frmAppHelp
    ''' <summary>
    ''' Inicijalizira IE.
    ''' </summary>
    ''' <param name="Context">Kontekst</param>
    Public Sub Initialize(ByVal Context As String)
        ' Forwards the context string unchanged to the IE control's own Initialize.
        IE.Initialize(Context)
    End Sub

    Private Sub frmAppHelp_FormClosing( _
    ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by any route, including Escape, raises the help-window-closed notification on
        ' the shared Invoices session object, so its listeners learn the window is gone.
        Session.Invoices.FireHelpWindowClosed()
    End Sub

    Private Sub frmAppHelp_KeyDown( _
    ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub IE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles IE.Load

    End Sub
End Class
