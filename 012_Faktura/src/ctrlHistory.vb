''' <summary>
''' The history of one invoice (Flow.GetHistory), newest first, read only: time, user, the event's
''' translated name and its message, as the exported history shows it.
''' </summary>
Public Class ctrlHistory
    Inherits UserControl

    Friend WithEvents dg As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill,
        .BackgroundColor = SystemColors.Window, .BorderStyle = BorderStyle.None}

    Public Sub New()
        For Each key In {"DATETIME", "USERLOGIN", "TYPE", "MESSAGE"}
            dg.Columns.Add(key, key)
        Next
        dg.Columns("MESSAGE").FillWeight = 250
        Controls.Add(dg)
    End Sub

    Public Sub ShowHistory(ByVal DocumentId As Guid)
        Dim s = Syveza.SharedSession.Session
        Try
            dg.Rows.Clear()
            For Each c As DataGridViewColumn In dg.Columns
                c.HeaderText = s.Translate.GetText(c.Name)
            Next
            For Each r As DataRow In s.Flow.GetHistory(DocumentId).Tables(0).Rows
                Dim ev As Syveza.HistoryEvent = CInt(r("EventId"))
                ' Hasten events get an empty type text.
                dg.Rows.Add(CDate(r("Dato")).ToString("g"), r("Sent til"), If(ev = Syveza.HistoryEvent.Hasten, "", s.Translate.GetText("HISTORY_" & ev.ToString)), r("Besked"))
            Next
        Catch ex As Exception
            dg.Rows.Clear()
            s.Exceptions.Report("ctrlHistory.ShowHistory():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub ClearHistory()
        dg.Rows.Clear()
    End Sub
End Class
