' Loads every row of the EditColumns table into the grid when the form loads, sorted by profile
' name and then column name; Escape closes the form.
Imports Syveza.SharedSession
Public Class frmEditColumns
    Dim ds As DataSet = Nothing

    Private Sub frmEditColumns_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub frmEditColumns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ds = Session.Invoices.ExecuteSQL("select * from EditColumns order by profilename,columnname")
        dg.DataSource = ds.Tables(0)
    End Sub
End Class
