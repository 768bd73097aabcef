Imports Syveza

Public Class frmIntegrationLog

    Private Sub frmIntegrationLog_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub frmIntegrationLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim ds As DataSet

            ' Loads the whole IntegrationLog table. On any error the grid stays empty and the
            ' error message is shown.
            ds = SharedSession.Session.Invoices.ExecuteSQL("select * from IntegrationLog")
            dg.DataSource = ds.Tables(0)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
