Imports MiniExcelLibs

''' <summary>
''' Writes a grid's columns (under their header texts) and rows to an Excel workbook.
''' </summary>
Public NotInheritable Class Exporter
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns False when the file could not be written.
    ''' </summary>
    Public Shared Function DataGridViewToXLS(Grid As DataGridView, FileName As String) As Boolean
        Try
            Dim table As New DataTable("Sheet1")
            For Each c As DataGridViewColumn In Grid.Columns
                table.Columns.Add(If(table.Columns.Contains(c.HeaderText), c.Name, c.HeaderText), GetType(String))
            Next
            For Each r As DataGridViewRow In Grid.Rows
                If r.IsNewRow Then Continue For
                table.Rows.Add(r.Cells.Cast(Of DataGridViewCell).Select(Function(cell) Convert.ToString(cell.Value)).ToArray())
            Next
            MiniExcel.SaveAs(FileName, table, excelType:=ExcelType.XLSX, overwriteFile:=True)
            Return True
        Catch ex As Exception
            Session.Exceptions.Report("Exporter.DataGridViewToXLS(" & FileName & "):" & ex.Message, ex)
            Return False
        End Try
    End Function
End Class
