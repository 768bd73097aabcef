''' <summary>
''' The history of one invoice (Flow.GetHistory), newest first, read only.
''' </summary>
Public Class ctrlHistory
    Inherits UserControl

    Friend WithEvents dg As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill,
        .BackgroundColor = SystemColors.Window, .BorderStyle = BorderStyle.None}

    Public Sub New()
        Controls.Add(dg)
    End Sub

    Public Sub ShowHistory(ByVal DocumentId As Guid)
        Try
            dg.DataSource = Syveza.SharedSession.Session.Flow.GetHistory(DocumentId).Tables(0)
        Catch ex As Exception
            dg.DataSource = Nothing
            Syveza.SharedSession.Session.Exceptions.Report("ctrlHistory.ShowHistory():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub ClearHistory()
        dg.DataSource = Nothing
    End Sub
End Class
