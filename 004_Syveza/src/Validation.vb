' Runs a document's data validation through a stored procedure on the invoice database and turns
' its rows into display strings. The class keeps the session it was built with and reads from it
' the DOCUMENT_VALIDATION key that switches checks per context, the current user's Id sent with
' the call, and the translator used on each message.
Imports System.Security
Imports Microsoft.AspNet.SignalR.Client

Public NotInheritable Class Validation
    ''' <summary>
    ''' Set once in the constructor, which rejects Nothing.
    ''' </summary>
    ReadOnly Current As Session
    Sub New(Session As Session)
        If Session Is Nothing Then
            Throw New ArgumentNullException(
                "Session",
                "B6A9AAD33347DB448CB91F83DCF90F83")
        End If

        Current = Session
    End Sub

    ''' <summary>
    ''' Возвращает список строк, содержащихся в тексте Format, 
    ''' в которых переданы необходимые параметры для форматирования и 
    ''' интерпретации, соответствующие данным результатам проверки.
    ''' Порядок строк:
    ''' 1) Результат проверки (true или false)
    ''' 2) Строки объяснения, если результат проверки - false
    ''' </summary>
    Public Function Validate(
        Document As Guid,
        Context As BFOnline.Library.Enums.ValidationContext,
        Format As String,
        Force As Boolean) As String()
        Dim en As Integer
        Dim l As New List(Of String)
        Dim p As SqlClient.SqlParameter()
        Dim d As DataSet
        Dim dt As DataTable

        If Not [Enum].IsDefined(GetType(Global.Syveza.BFOnline.Library.Enums.ValidationContext), Context) Then
            Throw New ArgumentOutOfRangeException(
                "Context",
                Context,
                "44D12B3152A0E64799EC80124E80A4F7")
        End If

        If Format Is Nothing Then
            Throw New ArgumentNullException(
                "Format",
                "5BF75BC3E9F3F84FB963321F742636DA")
        End If

        ' The setting is read as a bit mask: if it parses to 6 and Context is 2, 6 And 2 = 2 so
        ' the check runs, while for Context 1 the result is 0 and an empty array is returned;
        ' Force skips the setting entirely.
        If Force OrElse (Integer.TryParse(Current.Configuration.GetKeyValue("DOCUMENT_VALIDATION"), en) AndAlso (en And Context) = Context) Then
            p = New SqlClient.SqlParameter() {
                New SqlClient.SqlParameter() With {
                .DbType = DbType.Guid,
                .ParameterName = "@ItemId",
                .Value = Document},
                New SqlClient.SqlParameter() With {
                .DbType = DbType.Guid,
                .ParameterName = "@UserId",
                .Value = Current.Users.CurrentUser.Id},
                New SqlClient.SqlParameter() With {
                .DbType = DbType.Int32,
                .ParameterName = "@Type",
                .Value = CInt(Context)}}
            d = Current.Invoices.ExecuteSp("p_DocumentDataValidationV2", p)

            If d Is Nothing Then
                Throw New InvalidOperationException(
                    "5F020862A535B84CB87F7A36A8928756")
            Else
                ' The procedure must return exactly one table; a missing DataSet or any other
                ' table count raises InvalidOperationException.
                If d.Tables.Count <> 1 Then
                    Throw New InvalidOperationException(
                        "D21C71E065906E40BB8664D57AB160B3")
                End If

                dt = d.Tables(0)

                If dt.Columns.Count < 1 Then
                    Throw New InvalidOperationException(
                        "15D518202BF9E4458DF0B5F7EA63F7BB")
                End If

                If dt.Rows.Count >= 1 Then
                    ' The verdict comes from the second column of the first row only; with a
                    ' single column it is taken as false.
                    If dt.Rows(0).ItemArray.Length > 1 Then
                        l.Add(dt.Rows(0)(1).ToString)
                    Else
                        l.Add("false")
                    End If

                    ' Every row, including the first, gives one line: column 0 is translated and
                    ' placed into Format's {0}.
                    For Each r As DataRow In dt.Rows
                        l.Add(
                            String.Format(
                            Format,
                            Current.Translate.GetText(r.Item(0).ToString)
                            ))
                    Next
                End If
            End If
        End If

        Return l.ToArray
    End Function
End Class
