' Turns a set of invoice rows into CSV text and marks them as exported. Initialize fetches the
' profile's columns through a stored procedure, copies each source row into an all-string table
' shown in the grid, and records each row's id. Saving writes that table to the chosen file, then
' sets the ERP export flag for each recorded id and raises onExported. Initialize must run first,
' because saving relies on the table, separator and ids it fills.
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient
Imports Syveza

Public Class ctrlCSVExport

    Public Event onExported()

    Private ExportData As DataTable = Nothing
    Private Columns As DataTable = Nothing
    Private CSV_Decimal As Char
    Private CSV_Seperator As Char
    Private IdList As New List(Of System.Guid)

    Public Sub Initialize(ByVal ProfileName As String, ByVal Data As DataSet)
        dlgSave.Filter = SharedSession.Session.Translate.GetText("EXPORT_CSV_FILTER")
        btnSave.Text = SharedSession.Session.Translate.GetText("SAVE")

        Dim SQLParameters(0) As SqlParameter

        SQLParameters(0) = New SqlParameter
        SQLParameters(0).DbType = DbType.String
        SQLParameters(0).ParameterName = "@Profile"
        SQLParameters(0).Value = ProfileName
        Columns = SharedSession.Session.Invoices.ExecuteSp("p_GetCSVColumns", SQLParameters).Tables(0)

        ExportData = New DataTable
        IdList.Clear()

        For Each cr As DataRow In Columns.Rows
            ' Every export column is a String, so values stay in the text form the loop below
            ' produces.
            Dim col As DataColumn = ExportData.Columns.Add(cr("Columnname").ToString, GetType(String))

            Select Case cr("columntype").ToString.ToUpper
                Case "MONEY"
                Case "INT"
                Case "TEXT"
            End Select
        Next

        CSV_Decimal = SharedSession.Session.Configuration.GetKeyValue("CSV_DECIMAL")
        CSV_Seperator = SharedSession.Session.Configuration.GetKeyValue("CSV_SEPERATOR")

        For Each r As DataRow In Data.Tables(0).Rows
            ' Each source row must have an id column, because SaveCsv later flags every collected
            ' id.
            IdList.Add(r("id"))

            Dim er As DataRow = ExportData.Rows.Add()

            For Each cr As DataRow In Columns.Rows
                Select Case cr("columntype").ToString.ToUpper
                    Case "MONEY"
                        ' Both comma and dot become the configured decimal character, so "12.50"
                        ' becomes "12,50" when that character is ','.
                        er(cr("Columnname").ToString) = r(cr("Columnname").ToString).ToString.Replace(",", CSV_Decimal).Replace(".", CSV_Decimal)

                    Case "INT"
                        er(cr("Columnname").ToString) = r(cr("Columnname").ToString).ToString

                    Case "TEXT"
                        er(cr("Columnname").ToString) = r(cr("Columnname").ToString).ToString

                End Select
            Next
        Next

        dg.DataSource = ExportData
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        dlgSave.FileName = SharedSession.Session.Users.CurrentUser.UserLogin & "-" & Now.Day.ToString & "-" & Now.Month.ToString & "-" & Now.Year.ToString & ".csv"

        If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = dlgSave.FileName

            If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
            SaveCsv(FileName)
        End If
    End Sub

    Private Sub SaveCsv(ByVal FileName As String)
        Dim sb As New StringBuilder

        For Each r As DataRow In ExportData.Rows
            For Each col As DataColumn In ExportData.Columns
                Dim v As String = r(col.ColumnName).ToString
                ' A field that contains the separator, a quote, CR or LF is quoted, and its inner
                ' quotes are doubled; with ';' as separator, a;b becomes "a;b".
                If v.IndexOfAny((CSV_Seperator & """" & vbCr & vbLf).ToCharArray) >= 0 Then v = """" & v.Replace("""", """""") & """"
                ' The last field is also followed by the separator, so each line ends with one
                ' before CRLF.
                sb.Append(v & CSV_Seperator)
            Next

            sb.Append(vbCrLf)
        Next

        File.WriteAllText(FileName, sb.ToString)

        ' Flags are set only after the file is written, so if WriteAllText throws, neither the
        ' flags nor the event follow.
        For Each Id As System.Guid In IdList
            SharedSession.Session.Invoices.SetERPExportFlag(Id)
        Next

        RaiseEvent onExported()
    End Sub

End Class
