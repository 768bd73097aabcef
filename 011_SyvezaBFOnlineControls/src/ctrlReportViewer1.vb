''' <summary>
''' Renders a report through the shared session and keeps the result privately.
''' </summary>
Public Class ctrlReportViewer1
    Private _ReportData As String = String.Empty

    Public Sub ShowReport(ByVal Report As Syveza.Entities.Report)
        _ReportData = SharedSession.Session.Reports.Render(Report)
    End Sub
End Class
