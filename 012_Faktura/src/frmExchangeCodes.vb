' Currency-calculation form that takes its title from the translator and initializes the
' exchange-codes control; Escape closes it, and F1 opens help for this form's name.
Imports Syveza.SharedSession

Public Class frmExchangeCodes

    Public Sub Initialize()
        Me.Text = Session.Translate.GetText("CURRENCY_CALC")
        ExCodes.initialize()
    End Sub

    Private Sub frmExchangeCodes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
