' TreeMenuItem turns one database row into a navigation tree node with its parent link, type,
' label, action, queries and display options. Its labels go through the session translator keyed
' by "TREE" and the item Id. LabelWithCount also runs the item's count query, filtered by a
' creation-date cutoff and an optional missing-invoice list, and stores the count in LastRowCount.
' Users_OLD keeps an in-memory list of User objects, runs stored procedures to add and load users,
' and matches logins case-insensitively.
Imports System.Security
Imports Syveza.Invoices.Helper
Imports System.Data.SqlClient
Imports Syveza.BatchFlow4.Logging

Namespace Entities

    Public Class TreeMenuItem
        '-------------------- BEGIN; Counter for update of unfinished-versions -----------------'
        Public Property LastRowCount As Integer = 0
        Public Property FilterQuery As String = String.Empty

        Public ReadOnly Property QueryNoOrder As String
            Get
                ' Cuts at the first "order by" found, in any case. A match at position 0 is
                ' ignored, e.g. "SELECT * FROM t ORDER BY x" gives "SELECT * FROM t".
                Dim pos As Integer = Query.ToLower.IndexOf("order by")
                If pos > 0 Then Return Query.Substring(0, pos).Trim Else Return Query
            End Get
        End Property

        '-------------------- END; Counter for update of unfinished-versions -----------------'

        Public Sub New(ByVal row As DataRow, ByRef ses As Syveza.Session)
            ' _session is set first so the Catch can report. A missing column, or a DBNull in a
            ' directly cast column, stops reading there and leaves the remaining fields at their
            ' defaults.
            Try
                _session = ses
                _id = row.Item("id")
                ' A DBNull parent is stored as Guid.Empty.
                If Not row.Item("parent").Equals(DBNull.Value) Then
                    _parent = row.Item("parent")
                Else
                    _parent = Guid.Empty
                End If
                _MenuType = row.Item("menutype").ToString
                _Label = row.Item("label").ToString
                _Action = row.Item("action").ToString
                _Tooltip = row.Item("tooltip").ToString
                ' rowsreadonly, TreeExpand and sortorder are cast without a DBNull check, so a
                ' null in any of them ends up in the Catch.
                _RowsReadOnly = row.Item("rowsreadonly")
                _ColumnTranslator = row.Item("columntranslator").ToString
                _TreeExpand = row.Item("TreeExpand")
                _Query = row.Item("Query").ToString
                If Not row.Item("CountQuery").Equals(DBNull.Value) Then
                    _CountQuery = row.Item("CountQuery").ToString
                Else
                    _CountQuery = String.Empty
                End If
                If Not row.Item("profilename").Equals(DBNull.Value) Then
                    _ViewProfileName = row.Item("profilename").ToString
                Else
                    _ViewProfileName = String.Empty
                End If
                _sortOrder = row.Item("sortorder")
            Catch ex As Exception
                _session.Exceptions.Report("TreeMenuItem.New(Id):" & ex.Message, ex)
            End Try

        End Sub


        Public ReadOnly Property SortOrder() As Integer
            Get
                Return _sortOrder
            End Get
        End Property

        Public ReadOnly Property Permissions(ByVal FeatureKey As String) As Syveza.Entities.Permission
            Get
                ' Permissions are resolved per item Id and feature key by the session's access
                ' control.
                Return _session.AccessControl.Permissions.GetPermission(_id, FeatureKey)
            End Get
        End Property


        Private _ChildrenLoaded As Boolean = False
        Private _id As Guid = Guid.Empty
        Private _parent As Guid = Guid.Empty
        Private _MenuType As String = String.Empty
        Private _Label As String = String.Empty
        Private _Action As String = String.Empty
        Private _Tooltip As String = String.Empty
        Private _RowsReadOnly As Boolean = False
        Private _ViewProfileName As String = String.Empty
        Private _ColumnTranslator As String = String.Empty
        Private _TreeExpand As Boolean = False
        Private _Query As String = String.Empty
        Private _CountQuery As String = String.Empty
        Private _sortOrder As Integer = 0
        Private _session As Syveza.Session


        <ComponentModel.Category("Database"), ComponentModel.Description("T-SQL statement resulting in a rowcount")>
        Public ReadOnly Property CountQuery() As String
            Get
                Return _CountQuery
            End Get
        End Property

        <ComponentModel.Category("Database"), ComponentModel.Description("T-SQL statement")>
        Public ReadOnly Property Query() As String
            Get
                Return _Query
            End Get
        End Property

        <ComponentModel.Category("Display")>
        Public ReadOnly Property TreeExpand() As Boolean
            Get
                Return _TreeExpand
            End Get
        End Property

        <ComponentModel.Category("General")>
        Public ReadOnly Property ViewName() As String
            Get
                ' Returns the action in its stored case, the same value as ActionOriginalCase.
                Return _Action
            End Get
        End Property

        <ComponentModel.Category("General")>
        Public ReadOnly Property ViewProfileName() As String
            Get
                Return _ViewProfileName
            End Get
        End Property

        Public Property IsChildrenLoaded() As Boolean
            Get
                Return _ChildrenLoaded
            End Get
            Set(value As Boolean)
                _ChildrenLoaded = value
            End Set
        End Property

        <ComponentModel.Category("General")>
        Public ReadOnly Property Id() As Guid
            Get
                Return _id
            End Get
        End Property

        <ComponentModel.Category("General")>
        Public ReadOnly Property Parent() As Guid
            Get
                Return _parent
            End Get
        End Property

        <ComponentModel.Category("General")>
        Public ReadOnly Property MenuType() As String
            Get
                ' Upper-cased, so the Select Case branches below compare against upper-case
                ' literals.
                Return _MenuType.ToUpper
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return LabelNoCount
        End Function

        <ComponentModel.Category("General")>
        Public ReadOnly Property LabelNoCount() As String
            Get
                Return _session.Translate.GetColumnText("TREE", _id.ToString, _Label)
            End Get
        End Property

        <ComponentModel.Category("General")>
        Public ReadOnly Property Label() As String
            Get
                ' A DBNAME item shows the current database's display name instead of its stored
                ' label. Every other type uses the translated label.
                Select Case MenuType.ToUpper
                    Case "VIEW"
                        Return _session.Translate.GetColumnText("TREE", _id.ToString, _Label)
                    Case "INBOX"
                        Return _session.Translate.GetColumnText("TREE", _id.ToString, _Label)
                    Case "DBNAME"
                        Return _session.Invoices.CurrentDatabase.Displayname
                    Case Else
                        Return _session.Translate.GetColumnText("TREE", _id.ToString, _Label)
                End Select
            End Get
        End Property

        <ComponentModel.Category("General")>
        Public ReadOnly Property LabelWithCount() As String
            Get
                ' The cutoff defaults to today, and "0" serves as the marker for no date
                ' delimiter.
                Dim invDate As Date = Date.Today
                Dim DateDelimiter As String = "0"

                ' The cutoff moves only when a current user exists and treeitem_rowcount is "1".
                ' It then becomes MinInvoiceDate, or the parsed DateDelimiterString when that is
                ' not "0" and UseDateDelimiter is True. And evaluates both operands.
                If Not Syveza.SharedSession.Session.Users.CurrentUser Is Nothing And _session.Configuration.GetKeyValue("treeitem_rowcount") = "1" Then
                    DateDelimiter = Syveza.SharedSession.Session.Configuration.DateDelimiterString
                    invDate = Syveza.SharedSession.Session.MinInvoiceDate
                    If Not DateDelimiter = "0" And Syveza.SharedSession.Session.Configuration.UseDateDelimiter = True Then
                        invDate = CDate(DateDelimiter)
                    End If
                End If
                Dim RowCount As Integer = 0
                Select Case MenuType.ToUpper
                    Case "VIEW"
                        If _Query <> "" Then
                            If CountQuery <> "" Then
                                ' A query that already contains "where" gets " and …" appended;
                                ' otherwise " WHERE …" is added. E.g. "SELECT COUNT(*) FROM items"
                                ' becomes "SELECT COUNT(*) FROM items WHERE items.created >=
                                ' '<cutoff as yyyy-MM-dd>'", so the query must expose an items
                                ' alias.
                                If CountQuery.ToLower.Contains("where") Then
                                    Dim CountQueryWithFilter As String = CountQuery & " and items.created >= '" & invDate.ToString("yyyy-MM-dd") & "'"
                                    If Not Syveza.SharedSession.Session.MissingInvoiceInfo Is Nothing Then

                                        ' The missing-invoice restriction applies only when its
                                        ' list is non-empty and either the payment date is reached
                                        ' or only missing-payment invoices are shown. The list
                                        ' text goes verbatim inside IN (…).
                                        If Syveza.SharedSession.Session.MissingInvoiceInfo.InvoiceStringList.Length > 0 AndAlso (Syveza.SharedSession.Session.MissingInvoiceInfo.PaymentDateReached Or Syveza.SharedSession.Session.MissingInvoiceInfo.ShowOnlyMissingPaymentInvoices = True) Then
                                            CountQueryWithFilter &= " and items.DocId in ( " & Syveza.SharedSession.Session.MissingInvoiceInfo.InvoiceStringList & ")"
                                        End If

                                    End If
                                    ' ParseValues runs on the finished query text before the count
                                    ' is executed.
                                    RowCount = _session.Invoices.GetListViewRowCount(_session.Invoices.ParseValues(CountQueryWithFilter))
                                Else
                                    Dim CountQueryWithFilter As String = CountQuery & " WHERE items.created >= '" & invDate.ToString("yyyy-MM-dd") & "'"
                                    If Not Syveza.SharedSession.Session.MissingInvoiceInfo Is Nothing Then

                                        If Syveza.SharedSession.Session.MissingInvoiceInfo.InvoiceStringList.Length > 0 AndAlso (Syveza.SharedSession.Session.MissingInvoiceInfo.PaymentDateReached Or Syveza.SharedSession.Session.MissingInvoiceInfo.ShowOnlyMissingPaymentInvoices = True) Then
                                            CountQueryWithFilter &= " and items.DocId in ( " & Syveza.SharedSession.Session.MissingInvoiceInfo.InvoiceStringList & ")"
                                        End If

                                    End If
                                    RowCount = _session.Invoices.GetListViewRowCount(_session.Invoices.ParseValues(CountQueryWithFilter))
                                End If
                            Else
                                ' No count query means no count, so the label is shown without a
                                ' number.
                                RowCount = 0
                            End If
                        Else
                            RowCount = 0
                        End If
                    Case "INBOX"
                        ' Inbox items are counted by their upper-cased Action.
                        RowCount = _session.Invoices.GetInboxRowCount(Action)
                    Case "DBNAME"
                        ' Returns before LastRowCount is set and without any count suffix.
                        Return _session.Invoices.CurrentDatabase.Displayname
                    Case Else
                End Select

                LastRowCount = RowCount

                ' A count is shown only when above zero, e.g. 5 gives "<label> (5)" and 0 gives
                ' the bare label.
                If RowCount > 0 Then
                    Return _session.Translate.GetColumnText("TREE", _id.ToString, _Label) & " (" & RowCount.ToString & ")"
                Else
                    Return _session.Translate.GetColumnText("TREE", _id.ToString, _Label)
                End If
            End Get
        End Property

        <ComponentModel.Category("General")>
        Public ReadOnly Property Action() As String
            Get
                ' Upper-cased for comparisons; ActionOriginalCase keeps the stored case.
                Return _Action.ToUpper
            End Get
        End Property

        <ComponentModel.Category("General")>
        Public ReadOnly Property ActionOriginalCase() As String
            Get
                Return _Action
            End Get
        End Property


        <ComponentModel.Category("General")>
        Public ReadOnly Property ToolTip() As String
            Get
                Return _Tooltip
            End Get
        End Property


        <ComponentModel.Category("General security")>
        Public Property RowsReadOnly() As Boolean
            Get
                Return _RowsReadOnly
            End Get
            Set(ByVal value As Boolean)
                _RowsReadOnly = value
            End Set
        End Property

    End Class

#Region "?"

    Public Class Users_OLD

        Public Event onUserChanged()

        Public Sub New(ByRef ses As Syveza.Session)
            _session = ses
        End Sub

        Public Sub Add(ByVal Login As String)
            ' An empty list triggers LoadUsers before the duplicate check. The login is trimmed
            ' before insertion and the list is reloaded afterwards.
            If _Users.Count = 0 Then LoadUsers()
            If Not LoginExists(Login) Then
                Dim params(0) As SqlClient.SqlParameter

                params(0) = New SqlClient.SqlParameter
                params(0).DbType = DbType.String
                params(0).ParameterName = "@Login"
                params(0).Value = Login.Trim

                _session.Invoices.ExecuteSp("p_Users_add", params)
                LoadUsers()

            End If
        End Sub

        Public Function LoginExists(ByVal Login As String) As Boolean
            If _Users.Count = 0 Then LoadUsers()
            For Each u As User In _Users
                ' Both sides are lower-cased, but only the argument is trimmed, so stored logins
                ' with spaces never match.
                If u.login.ToLower.Equals(Login.ToLower.Trim) Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Function Users(ByVal LoadMode As Enumerations.CollectionLoadOption) As ObjectModel.ReadOnlyCollection(Of User)
            ' An empty list always loads. A filled list reloads only for ForceReload, and callers
            ' get a read-only view of the same list.
            If _Users.Count = 0 Then
                LoadUsers()
                Return _Users.AsReadOnly
            Else
                If LoadMode = Enumerations.CollectionLoadOption.ForceReload Then LoadUsers()
                Return _Users.AsReadOnly
            End If

        End Function

        Public Function GetByLogin(ByVal Login As String) As User
            If _Users.Count = 0 Then LoadUsers()
            For Each u As User In _Users
                If u.login.ToLower.Equals(Login.ToLower.Trim) Then
                    Return u
                End If
            Next
            Return Nothing
        End Function

        Public Function GetById(ByVal Id As Guid) As User
            If _Users.Count = 0 Then LoadUsers()
            For Each u As User In _Users
                ' The first user whose Id equals the argument is returned, otherwise Nothing.
                If u.Id.Equals(Id) Then Return u
            Next
            Return Nothing
        End Function

        Private Sub LoadUsers()
            ' Clears the list, then runs p_users_get with no parameters and walks the rows of its
            ' first table.
            _Users.Clear()
            For Each rw As DataRow In _session.Invoices.ExecuteSp("p_users_get", CType(Nothing, SqlClient.SqlParameter())).Tables(0).Rows
            Next
        End Sub

        Public Sub ClearCache()
            ' Emptying the list makes the next lookup call LoadUsers.
            _Users.Clear()
        End Sub

        Private _Users As New List(Of User)

        Private _CurrentUser As User = Nothing
        Private _session As Syveza.Session
    End Class
#End Region

End Namespace
