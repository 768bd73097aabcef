Imports System.IO

''' <summary>
''' Scans a page from the scanner (WIA) and imports it as a new invoice.
''' </summary>
Public Class ctrlScan
    Inherits UserControl

    Public Event onScanComplete()

    Public Sub ScanNow()
        Try
            Dim img As WIA.ImageFile = New WIA.CommonDialog().ShowAcquireImage()
            If img Is Nothing Then Exit Sub
            Dim file As String = Path.Combine(Path.GetTempPath(), "scan_" & Guid.NewGuid.ToString("N") & ".tif")
            img.SaveFile(file)
            Syveza.SharedSession.Session.Invoices.ImportNewFiles({file})
            RaiseEvent onScanComplete()
        Catch ex As Exception
            Syveza.SharedSession.Session.Exceptions.Report("ctrlScan.ScanNow():" & ex.Message, ex)
        End Try
    End Sub
End Class
