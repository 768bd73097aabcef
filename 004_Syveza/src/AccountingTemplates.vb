' Caches accounting templates in memory and writes changes back through stored procedures run by
' the session's Invoices object. LoadItems fills the list once, and the lookup methods share that
' list, as do Items and ItemsAsDataset. Save and Delete update the list and the database together.
' ClearCache drops the list so the next read fetches it again. _ItemsHasChanged records whether
' the DataSet view built by ItemsAsDataset must be rebuilt.
Imports Syveza.BFOnline.Library
Imports System.Data.SqlClient

Public Class AccountingTemplates
    ''' <summary>
    ''' Nothing means not yet loaded; an empty list means the load ran but returned no rows or
    ''' failed.
    ''' </summary>
    Private _Items As List(Of Entities.AccountingTemplate)
    ''' <summary>
    ''' Raw result of p_templates_get, kept so ItemsAsDataset can copy its column schema.
    ''' </summary>
    Private _ds As DataSet
    Private _dsItems As DataSet
    ''' <summary>
    ''' True forces ItemsAsDataset to rebuild _dsItems; LoadItems, Save and Delete set it, and only
    ''' ItemsAsDataset clears it.
    ''' </summary>
    Private _ItemsHasChanged As Boolean = True
    Private _session As Session

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Sub ClearCache()
        ' Does nothing when the list was never loaded; otherwise setting it to Nothing makes the
        ' next LoadItems query the database again.
        If Not _Items Is Nothing Then
            _Items.Clear()
            _Items = Nothing
            _ItemsHasChanged = True
        End If
    End Sub

    Public Function ItemsAsDataset() As DataSet
        ' Returns the same DataSet instance until a load, Save or Delete marks the list changed.
        If _ItemsHasChanged = False Then
            Return _dsItems
        End If

        LoadItems()

        Dim ds As New DataSet
        Dim tbl As DataTable

        tbl = ds.Tables.Add()

        ' Column names are copied in lower case; DataTable column lookup ignores case, so the
        ' mixed-case names below still resolve, e.g. "Created" finds "created".
        For Each dc As DataColumn In _ds.Tables(0).Columns
            tbl.Columns.Add(dc.ColumnName.ToLower(), dc.DataType)
        Next

        ' Rows come from the in-memory entities rather than _ds, so items added by Save or removed
        ' by Delete show up without a reload.
        For Each i As Entities.AccountingTemplate In _Items
            Dim dr As DataRow

            dr = tbl.Rows.Add()
            dr("id") = i.id
            dr("Created") = i.Created
            dr("Name") = i.Name
            dr("CreditorNumber") = i.CreditorNumber
            dr("CreditorName") = i.CreditorName
            dr("Amount") = i.Amount
            dr("FlowProfileId") = i.FlowProfileId
            dr("AutoApprove") = i.AutoApprove
            dr("StartDate") = i.StartDate
            dr("EndDate") = i.EndDate
            dr("Private") = i.IsPrivate
            dr("CreatedBy") = i.CreatedBy
            dr("Active") = i.Active

        Next

        _dsItems = ds
        _ItemsHasChanged = False

        Return ds
    End Function
    
    Public Function GetColumnvalue(ByVal template As Entities.AccountingTemplate, Columnname As String) As String
        Dim res As String = String.Empty

        Try
            ' Any "]" in the column name is doubled so it stays inside the brackets, e.g. "a]b"
            ' becomes [a]]b].
            Dim Sql As String = "SELECT [" & Columnname.Replace("]", "]]") & "] FROM templates WHERE id ='" & template.id.ToString & "'"
            Dim ds As DataSet = _session.Invoices.ExecuteSQL(Sql)
            If ds Is Nothing Then
                Return res
            End If

            If ds.Tables.Count = 0 Then
                Return res
            Else
                If ds.Tables(0).Rows.Count = 0 Then Return res
                ' A DBNull value gives an empty string here; no result, no rows, or any exception
                ' also yield an empty string.
                Return ds.Tables(0).Rows(0)(Columnname).ToString()
            End If

        Catch ex As Exception
        End Try

        Return res
    End Function
    
    Public Sub Delete(ByVal Item As Entities.AccountingTemplate)
        Try
            Dim params(0) As SqlClient.SqlParameter
            params(0) = New SqlClient.SqlParameter()
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@id"
            params(0).Value = Item.id

            ' The cached entry is removed only after the stored procedure returns without
            ' throwing.
            _session.Invoices.ExecuteSp("p_Templates_delete", params)
            If _Items IsNot Nothing AndAlso _Items.Contains(Item) Then _Items.Remove(Item)

            _ItemsHasChanged = True
        Catch ex As Exception
            ' Only the message is rethrown, so callers see a plain Exception without the original
            ' type or stack trace.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Function Item(ByVal id As Guid) As Entities.AccountingTemplate
        Try
            LoadItems()
            ' Linear scan of the cached list; returns Nothing when no template has this id.
            For Each sd In _Items
                If sd.id = id Then Return sd
            Next
            Return Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function

    Public Sub LoadItems()
        Dim ds As DataSet
        Try
            ' The list is created before querying, so an empty or failed result still counts as
            ' loaded and is not fetched again until ClearCache.
            If _Items Is Nothing Then
                _Items = New List(Of Entities.AccountingTemplate)
                ds = _session.Invoices.ExecuteSp("p_templates_get", CType(Nothing, SqlClient.SqlParameter()))
                _ds = ds

                If ds Is Nothing Then Exit Sub
                If ds.Tables.Count = 0 Then Exit Sub
                If ds.Tables(0).Rows.Count = 0 Then Exit Sub

                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim t As New Entities.AccountingTemplate(_session)

                    t.id = dr("id")
                    ' DBNull becomes a sentinel: Date.MinValue for dates, Guid.Empty for the flow
                    ' profile, False for flags and "" for CreatedBy; Save turns Date.MinValue back
                    ' into DBNull.
                    t.Created = If(dr("Created").Equals(DBNull.Value), Date.MinValue, CType(dr("Created"), Date))
                    t.Name = dr("Name")
                    t.CreditorNumber = dr("CreditorNumber")
                    t.CreditorName = dr("CreditorName")
                    ' Amount is read as Decimal and held as Double.
                    t.Amount = Convert.ToDouble(CType(dr("Amount"), Decimal))
                    t.FlowProfileId = If(dr("flowprofileid").Equals(DBNull.Value), Guid.Empty, New Guid(dr("flowprofileid").ToString()))
                    t.AutoApprove = If(dr("AutoApprove").Equals(DBNull.Value), False, CType(dr("AutoApprove"), Boolean))
                    t.StartDate = If(dr("StartDate").Equals(DBNull.Value), Date.MinValue, CType(dr("StartDate"), Date))
                    t.EndDate = If(dr("EndDate").Equals(DBNull.Value), Date.MinValue, CType(dr("EndDate"), Date))
                    t.IsPrivate = If(dr("Private").Equals(DBNull.Value), False, CType(dr("Private"), Boolean))
                    t.CreatedBy = If(dr("CreatedBy").Equals(DBNull.Value), "", CType(dr("CreatedBy"), String))
                    t.Active = If(dr("Active").Equals(DBNull.Value), False, CType(dr("Active"), Boolean))
                    _Items.Add(t)
                Next

                _ItemsHasChanged = True
            End If

        Catch ex As Exception
            ' Errors are reported rather than thrown, so the list may hold only the rows read
            ' before the failure.
            _session.Exceptions.Report("Templates.LoadItems():" & ex.Message, ex)
        End Try
    End Sub

    Public Function GetByNumber(number As String) As Entities.AccountingTemplate
        LoadItems()

        For Each t In _Items
            ' Both sides are trimmed and lower-cased, so " AB12 " matches "ab12"; the first match
            ' wins.
            If t.CreditorNumber.ToLower.Trim() = number.ToLower.Trim() Then
                Return t
            End If

        Next

        Return Nothing
    End Function

    
    Public Function GetByName(templatename As String) As Entities.AccountingTemplate
        LoadItems()

        For Each Template In _Items
            ' Only the argument is trimmed, so a stored name "Rent " does not match "rent".
            If Template.Name.ToLower = templatename.ToLower.Trim() Then
                Return Template
            End If

        Next

        Return Nothing
    End Function

    Public Function Items() As List(Of Entities.AccountingTemplate)
        Try
            LoadItems()

            ' Returns the cached list itself, so changes made by callers alter the cache.
            Return _Items
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    Public Sub Save(ByVal Item As Entities.AccountingTemplate)
        Try
            ' A new template gets its id here, before it is added to the cache and sent as @Id.
            If Item.id.Equals(Guid.Empty) Then Item.id = Guid.NewGuid

            ' Added to the cache only if the list is already loaded; otherwise the next LoadItems
            ' picks it up from the database.
            If _Items IsNot Nothing AndAlso Not _Items.Contains(Item) Then _Items.Add(Item)

            Dim params As New List(Of Entities.QueryParameter)

            params.Add(New Entities.QueryParameter("@Id", DbType.Guid, Item.id))
            params.Add(New Entities.QueryParameter("@Name", DbType.String, Item.Name))
            params.Add(New Entities.QueryParameter("@CreditorNumber", DbType.String, Item.CreditorNumber))
            params.Add(New Entities.QueryParameter("@CreditorName", DbType.String, Item.CreditorName))

            params.Add(New Entities.QueryParameter("@Amount", DbType.Decimal, Item.Amount))
            params.Add(New Entities.QueryParameter("@Flowprofileid", DbType.Guid, Item.FlowProfileId))
            params.Add(New Entities.QueryParameter("@AutoApprove", DbType.Boolean, Item.AutoApprove))

            ' Date.MinValue is the "no date" sentinel set by LoadItems and is stored as NULL.
            If Item.StartDate.Equals(Date.MinValue) Then
                params.Add(New Entities.QueryParameter("@StartDate", DbType.DateTime, DBNull.Value))
            Else
                params.Add(New Entities.QueryParameter("@StartDate", DbType.DateTime, Item.StartDate))
            End If

            If Item.EndDate.Equals(Date.MinValue) Then
                params.Add(New Entities.QueryParameter("@EndDate", DbType.DateTime, DBNull.Value))
            Else
                params.Add(New Entities.QueryParameter("@EndDate", DbType.DateTime, Item.EndDate))
            End If

            params.Add(New Entities.QueryParameter("@Private", DbType.Boolean, Item.IsPrivate))
            params.Add(New Entities.QueryParameter("@CreatedBy", DbType.String, Item.CreatedBy))
            params.Add(New Entities.QueryParameter("@Active", DbType.Boolean, Item.Active))

            _session.Invoices.ExecuteSp("p_Templates_update", params)

            _ItemsHasChanged = True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Function GetInvoices(ByVal template As Syveza.Entities.AccountingTemplate) As DataSet
        Try
            Dim params As New List(Of Entities.QueryParameter)
            params.Add(New Entities.QueryParameter("@id", DbType.Guid, template.id))
            ' Runs p_Template_GetInvoices against the local destination with the template id as
            ' the only parameter.
            Dim result As New Entities.DataResult("p_Template_GetInvoices", params, Entities.QueryDestination.Local, _session)
            ' Returns Nothing both when the procedure gives no data and when it fails; failures
            ' are reported through the session.
            If result.HasData = True Then
                Return result.Ds
            Else
                Return Nothing
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Templates.GetInvoices():" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

End Class
