' Caches report definitions from p_Reports_Get and offers lookup by key name, saving, deleting and
' rendering, with database calls made through the session's invoices layer. Delete, Save, Item and
' Items load the cache on first use. ClearCache drops the cache so the next access reloads it.
' Save and Delete update both the cache and the database. SendEmail goes through a separate
' Database object's server procedure instead.
Imports Syveza.Entities
Imports System.Data.SqlClient

Public Class Reports
    Private _Reports As List(Of Report)
    Private _session As Session

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Removes a report from a database
    ''' </summary>
    ''' <param name="Report">Report to remove</param>
    Public Sub Delete(ByVal Report As Entities.Report)
        ' Only a report held in the cache is deleted, found by its Id, so a report read before
        ' the cache was reloaded still counts. Any other report is ignored.
        If (_Reports Is Nothing) Then LoadReports()
        Dim cached As Entities.Report = _Reports.Find(Function(r) r.Id.Equals(Report.Id))

        If cached IsNot Nothing Then
            Dim P(0) As System.Data.SqlClient.SqlParameter

            P(0) = New SqlParameter
            P(0).DbType = DbType.Guid
            P(0).ParameterName = "@Id"
            P(0).Value = Report.Id

            ' The report leaves the cache only after the procedure call returns, so a failing
            ' delete leaves the cached report in place.
            _session.Invoices.ExecuteSp("p_reports_delete", P)
            _Reports.Remove(cached)
        End If
    End Sub

    ''' <summary>
    ''' Sends email from BF server
    ''' </summary>
    Public Sub SendEmail(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String)
        Dim P(2) As System.Data.SqlClient.SqlParameter

        Try
            P(0) = New SqlParameter
            P(0).DbType = DbType.String
            P(0).ParameterName = "@SendTo"
            P(0).Value = SendTo

            P(1) = New SqlParameter
            P(1).DbType = DbType.String
            P(1).ParameterName = "@Subject"
            ' Line breaks are stripped and the ends trimmed: "Invoice" & vbCrLf & " due " becomes
            ' "Invoice due".
            P(1).Value = Subject.Replace(vbLf, "").Replace(vbCr, "").Trim

            P(2) = New SqlParameter
            P(2).DbType = DbType.String
            P(2).ParameterName = "@Message"
            P(2).Value = Message

            With New Database(_session)
                .ExecuteSpServer("p_SendEmail", P)
            End With
        Catch ex As Exception
            ' Failures are shown to the user in a message box and not rethrown, so callers cannot
            ' tell whether the email was sent.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves a report to a database
    ''' </summary>
    ''' <param name="Report">Reference to Report class to save or create</param>
    Public Sub Save(ByVal Report As Entities.Report)
        If (_Reports Is Nothing) Then LoadReports()

        ' Contains uses the report's Equals. A new report joins the cache before the procedure
        ' runs, so it stays cached even if the save call fails.
        If Not _Reports.Contains(Report) Then
            _Reports.Add(Report)
        End If

        Dim P(3) As System.Data.SqlClient.SqlParameter

        P(0) = New SqlParameter
        P(0).DbType = DbType.Guid
        P(0).ParameterName = "@Id"
        P(0).Value = Report.Id

        P(1) = New SqlParameter
        P(1).DbType = DbType.String
        P(1).ParameterName = "@KeyName"
        P(1).Value = Report.KeyName

        P(2) = New SqlParameter
        P(2).DbType = DbType.String
        P(2).ParameterName = "@Description"
        P(2).Value = Report.Description

        P(3) = New SqlParameter
        P(3).DbType = DbType.String
        P(3).ParameterName = "@ReportData"
        P(3).Value = Report.ReportData

        ' New and existing reports send the same four fields; the procedure gets no separate
        ' create or update flag.
        _session.Invoices.ExecuteSp("p_reports_save", P)
    End Sub

    ''' <summary>
    ''' Gets report by it's key name
    ''' </summary>
    Public Function Item(ByVal Key As String) As Entities.Report
        If (_Reports Is Nothing) Then LoadReports()

        For Each REP As Report In _Reports
            ' Case-insensitive match that returns the first report found; Nothing when none
            ' matches.
            If REP.KeyName.ToUpper = Key.ToUpper Then
                Return REP
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Gets all reports
    ''' </summary>
    Public Function Items() As List(Of Entities.Report)
        If (_Reports Is Nothing) Then LoadReports()

        ' Returns the cached list itself, so changes a caller makes to it alter the cache.
        Return _Reports
    End Function

    ''' <summary>
    ''' Loads all reports
    ''' </summary>
    Private Sub LoadReports()
        If (_Reports Is Nothing) Then
            _Reports = New List(Of Entities.Report)
        Else
            _Reports.Clear()
        End If

        ' ---------------------------------------------------------------------------
        Dim DS As DataSet = _session.Invoices.ExecuteSp("p_Reports_Get", CType(Nothing, SqlClient.SqlParameter()))
        ' With no data set the list stays empty but not Nothing, so it is not reloaded until
        ' ClearCache.
        If DS Is Nothing Then Exit Sub

        For Each row As DataRow In DS.Tables(0).Rows
            Dim REP As New Entities.Report
            REP.Description = row("description").ToString
            ' Id is assigned from the raw column value without conversion.
            REP.Id = row("id")
            REP.KeyName = row("keyname").ToString
            REP.ReportData = row("reportdata").ToString
            _Reports.Add(REP)
        Next
    End Sub

    ''' <summary>
    ''' Clears cache
    ''' </summary>
    Public Sub ClearCache()
        If Not (_Reports Is Nothing) Then
            _Reports.Clear()
            _Reports = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Renders a report
    ''' </summary>
    Public Overloads Function Render(Report As Entities.Report, Parameters As String) As String
        ' A new renderer per call; its Output is read after Render returns.
        Dim RR As New ReportRender(_session)
        RR.Render(Report, Parameters)

        Return RR.Output
    End Function

    Public Overloads Function Render(Report As Entities.Report) As String
        ' Delegates to the two-argument overload with an empty parameter string.
        Return Render(Report, "")
    End Function
End Class
