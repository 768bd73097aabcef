''' <summary>
''' Answers whether a file path ends with one of the extensions returned by p_GetFileExtensions. The
''' list is loaded lazily on the first check and kept for the object's lifetime. Errors in either
''' step are reported through the session's Exceptions object rather than thrown.
''' </summary>
Public Class FileExtensions
    Private _Extensions As New Collection
    Private _session As Session

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Function IsSupported(ByVal Filepath As String) As Boolean
        Try
            ' An empty collection triggers a load, so if the procedure returns no rows the
            ' database is queried again on every call.
            If _Extensions.Count = 0 Then LoadCollection()

            ' --------------------------
            ' Check if document is supported
            ' --------------------------
            Dim Supported As Boolean = False
            For Each Ext As String In _Extensions
                ' Suffix match that ignores case. With a stored extension of "pdf", both
                ' "Scan.PDF" and "notapdf" count as supported, since no dot is required before the
                ' extension.
                If Filepath.ToUpper.EndsWith(Ext.ToUpper) Then Return True
            Next

            ' --------------------------
            ' If document is not supported return False
            ' --------------------------
            Return False
        Catch ex As Exception
            _session.Exceptions.Report("FileExtensions.IsSupported(Filepath=" & Filepath & "):" & ex.Message, ex)
            Return False
        End Try
    End Function

    Private Sub LoadCollection()
        Try
            _session.Invoices.DebugMessage("FileExtensions.LoadCollection()", "")

            ' ---------------------------------------------------------------------------------------
            ' Loading
            ' ---------------------------------------------------------------------------------------
            _Extensions.Clear()
            Dim DS As DataSet = _session.Invoices.ExecuteSp("p_GetFileExtensions", CType(Nothing, SqlClient.SqlParameter()))
            For Each ROW As DataRow In DS.Tables(0).Rows
                ' The extension is also the collection key, so a duplicate row throws and the load
                ' stops there. Rows added before it stay; the rest are skipped.
                _Extensions.Add(ROW("Extension").ToString, ROW("Extension").ToString)
            Next

        Catch ex As Exception
            _session.Exceptions.Report("FileExtensions.LoadCollection():" & ex.Message, ex)
        End Try
    End Sub
End Class
