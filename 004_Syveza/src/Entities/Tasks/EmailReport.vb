Namespace Entities.Tasks

    ''' <summary>
    ''' Holds one email-report task: the SQL that selects recipient rows, report keys and parameter
    ''' templates for the subject and the body, and the column that holds the address.
    ''' </summary>
    Public Class EmailReport
        Private _Id As Guid = Guid.Empty
        Private _Name As String = String.Empty
        Private _Active As Boolean = False
        Private _SQL As String = String.Empty
        Private _SubjectReportKey As String = String.Empty
        Private _SubjectParameters As String = String.Empty
        Private _BodyReportKey As String = String.Empty
        Private _BodyParameters As String = String.Empty
        Private _EmailColumn As String = String.Empty
        Private _session As Session

        Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        Public Sub Load(ByVal Id As Guid)
            ' Loading the Id already held is skipped, so it never refreshes the data. On a new
            ' instance, loading Guid.Empty does nothing.
            If Id.Equals(_Id) Then Exit Sub

            Dim sp(0) As SqlClient.SqlParameter
            sp(0) = New SqlClient.SqlParameter
            With sp(0)
                .DbType = DbType.Guid
                .ParameterName = "@Id"
                .Value = Id
            End With

            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_TaskEmailReport_Get", sp)
            ' With no table or no row, every field keeps its current value, so Name stays empty on
            ' a fresh instance.
            If ds.Tables.Count = 0 Then Exit Sub
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            With ds.Tables(0).Rows(0)
                ' Columns are read by name. Active is converted to Boolean, so a DBNull value
                ' there fails the conversion.
                _Id = .Item("id")
                _Name = .Item("name").ToString
                _Active = .Item("Active")
                _SQL = .Item("SQL").ToString
                _SubjectReportKey = .Item("SubjectReportKey").ToString
                _SubjectParameters = .Item("SubjectParameters").ToString
                _BodyReportKey = .Item("BodyReportKey").ToString
                _BodyParameters = .Item("BodyParameters").ToString
                _EmailColumn = .Item("EmailColumn").ToString
            End With
        End Sub

        ''' <summary>
        ''' Each row returned by _SQL becomes one email. The subject and body reports are rendered
        ''' with that row's values filled into their parameter strings, then sent to the address in
        ''' EmailColumn.
        ''' </summary>
        Public Sub Execute()
            Try
                Dim tbl As DataTable = _session.Invoices.ExecuteSQL(_SQL).Tables(0)
                For Each r As DataRow In tbl.Rows
                    ' Both reports are looked up again for every row.
                    Dim bRpt As Report = _session.Reports.Item(_BodyReportKey)
                    Dim sRpt As Report = _session.Reports.Item(_SubjectReportKey)

                    ' Example: SubjectParameters "kunde=$(id)" with a row whose id is 7 gives
                    ' "kunde=7" as the subject report's parameter string.
                    Dim subject As String = _session.Reports.Render(sRpt, ReplaceFields(_SubjectParameters, r))
                    Dim body As String = _session.Reports.Render(bRpt, ReplaceFields(_BodyParameters, r))

                    ' An exception on any row stops the loop, and emails for earlier rows have
                    ' already been sent.
                    _session.Reports.SendEmail(r(_EmailColumn).ToString, subject, body)
                Next
            Catch ex As Exception
                Throw

            End Try
        End Sub

        ''' <summary>
        ''' Fills $(column) placeholders using only the lower-cased column name, as GetLoopOutput in
        ''' ReportRender does. Placeholders with no matching column stay unchanged.
        ''' </summary>
        Private Function ReplaceFields(ByVal BaseString As String, ByVal Row As DataRow) As String
            For Each c As DataColumn In Row.Table.Columns
                BaseString = BaseString.Replace("$(" & c.ColumnName.ToLower & ")", Row(c.ColumnName).ToString)
            Next
            Return BaseString
        End Function

        Public Sub Save()
            ' Nine parameters, one per stored field, all passed to p_TaskEmailReport_Save together
            ' with _Id.
            Dim sp(8) As SqlClient.SqlParameter
            sp(0) = New SqlClient.SqlParameter
            With sp(0)
                .DbType = DbType.Guid
                .ParameterName = "@Id"
                .Value = _Id
            End With

            sp(1) = New SqlClient.SqlParameter
            With sp(1)
                .DbType = DbType.String
                .ParameterName = "@Name"
                .Value = _Name
            End With

            sp(2) = New SqlClient.SqlParameter
            With sp(2)
                .DbType = DbType.Boolean
                .ParameterName = "@Active"
                .Value = _Active
            End With

            sp(3) = New SqlClient.SqlParameter
            With sp(3)
                .DbType = DbType.String
                .ParameterName = "@SQL"
                .Value = _SQL
            End With

            sp(4) = New SqlClient.SqlParameter
            With sp(4)
                .DbType = DbType.String
                .ParameterName = "@SubjectReportKey"
                .Value = _SubjectReportKey
            End With

            sp(5) = New SqlClient.SqlParameter
            With sp(5)
                .DbType = DbType.String
                .ParameterName = "@SubjectParameters"
                .Value = _SubjectParameters
            End With

            sp(6) = New SqlClient.SqlParameter
            With sp(6)
                .DbType = DbType.String
                .ParameterName = "@BodyReportKey"
                .Value = _BodyReportKey
            End With

            sp(7) = New SqlClient.SqlParameter
            With sp(7)
                .DbType = DbType.String
                .ParameterName = "@BodyParameters"
                .Value = _BodyParameters
            End With

            sp(8) = New SqlClient.SqlParameter
            With sp(8)
                .DbType = DbType.String
                .ParameterName = "@EmailColumn"
                .Value = _EmailColumn
            End With

            _session.Invoices.ExecuteSp("p_TaskEmailReport_Save", sp)
        End Sub

        Public Property EmailColumn() As String
            Get
                Return _EmailColumn
            End Get
            Set(ByVal Value As String)
                _EmailColumn = Value
            End Set
        End Property

        Public Property Id() As Guid
            Get
                Return _Id
            End Get
            Set(ByVal Value As Guid)
                _Id = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Public Property Active() As Boolean
            Get
                Return _Active
            End Get
            Set(ByVal Value As Boolean)
                _Active = Value
            End Set
        End Property

        Public Property SQL() As String
            Get
                Return _SQL
            End Get
            Set(ByVal Value As String)
                _SQL = Value
            End Set
        End Property

        Public Property SubjectReportKey() As String
            Get
                Return _SubjectReportKey
            End Get
            Set(ByVal Value As String)
                _SubjectReportKey = Value
            End Set
        End Property

        Public Property SubjectParameters() As String
            Get
                Return _SubjectParameters
            End Get
            Set(ByVal Value As String)
                _SubjectParameters = Value
            End Set
        End Property

        Public Property BodyReportKey() As String
            Get
                Return _BodyReportKey
            End Get
            Set(ByVal Value As String)
                _BodyReportKey = Value
            End Set
        End Property

        Public Property BodyParameters() As String
            Get
                Return _BodyParameters
            End Get
            Set(ByVal Value As String)
                _BodyParameters = Value
            End Set
        End Property

    End Class

End Namespace
