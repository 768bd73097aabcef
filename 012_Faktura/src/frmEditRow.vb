' Shows one data row through the row control, handing it the row and translation profile under a
' translated title; Escape closes the form, and F1 opens this form's help.
Imports Syveza.SharedSession

Public Class frmEditRow

    Public Sub Initialize(ByVal RowItem As DataRow, ByVal Translationsprofile As String)
        Me.Text = Session.Translate.GetText("SHOW_ROW")
        ctRow.Initialize(RowItem, Translationsprofile)
    End Sub

    Private Sub frmEditRow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then Session.AppHelp.Displayhelp(Me.Name)
    End Sub

End Class
