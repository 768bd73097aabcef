' Hosts a scan control. ScanNow starts a scan, and when the scan completes the invoice menu tree
' is reloaded and the form closes.
Imports System.Windows.Forms
Imports Syveza.SharedSession

Public Class frmWIA

    Private Sub CtrlScan1_onScanComplete() Handles CtrlScan1.onScanComplete
        Session.Invoices.ForceReloadMenuTreeItem()
        Me.Close()
    End Sub

    Public Sub ScanNow()
        CtrlScan1.ScanNow()
    End Sub

    Private Sub CtrlScan1_Load(sender As Object, e As EventArgs) Handles CtrlScan1.Load

    End Sub
End Class
