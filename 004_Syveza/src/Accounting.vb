' Manages a document's accounting lines and each user's required accounting dimensions, running
' stored procedures and SQL through the session's invoice database. Its four events can be raised
' from outside through the matching Fire methods. CanApprove combines a stored procedure's verdict
' with a check that the Accounting rows fill every dimension the current user must account.
' MakeDefaultAccounting calls GetAccountingstatus, which compares GetTotalAmount with
' GetTotalAccountedAmount, so it adds a creditor's default account only while the item has no
' accounted amount.
Imports System.Data
Imports Syveza.Entities
Imports System.Text

Public Class Accounting

  ''' <summary>
  ''' Session given to the constructor. Every query, the current user, the configuration and the
  ''' translations are reached through it.
  ''' </summary>
  Private _session As Session

  ''' <summary>
  ''' These events are raised only by the public Fire methods below, so any holder of this instance
  ''' can trigger them.
  ''' </summary>
  Public Event onDisplayAccounting(Visiblity As DisplayAccounting, Regarding As Guid, CallSign As Guid)
  Public Event onReloadAccounting()
  Public Event onAmountChanged(value As Double)
  Public Event onSaveAccounting()

  Public Sub New(ByRef ses As Session)
    _session = ses
  End Sub

  Public Sub FireOnSaveAccounting()
    RaiseEvent onSaveAccounting()
  End Sub
  Public Sub FireonDisplayAccounting(Visiblitily As DisplayAccounting, Regarding As Guid, CallSign As Guid)
    RaiseEvent onDisplayAccounting(Visiblitily, Regarding, CallSign)
  End Sub
  Public Sub FireOnAmuntChanged(ByVal value As Double)
    RaiseEvent onAmountChanged(value)
  End Sub
  Public Sub FireOnReloadAccounting()
    RaiseEvent onReloadAccounting()
  End Sub

  ''' <summary>
  ''' True adds the dimension to the user's must-account list and False removes it, each through its
  ''' own stored procedure. Each call also writes an admin audit entry. The dimension goes in the
  ''' fourth audit argument on create and in the third on delete.
  ''' </summary>
  Public Sub MustAccountSet(ByVal userId As String, ByVal dimension As String, ByVal value As Boolean)
    Dim Params As New List(Of QueryParameter)
    Params.Add(New QueryParameter("@userlogin", DbType.String, userId))
    Params.Add(New QueryParameter("@dimension", DbType.String, dimension))
    If value Then
      _session.Invoices.ExecuteSp("p_Acounting_MustAccount_Set", Params)
      SharedSession.Session.ApiClient.CreateAudit(BFOnline.Library.DTO.AdminLogInfo.EventTypes.Create, BFOnline.Library.DTO.AdminLogInfo.ActionTypes.User, Nothing, dimension, $"Accounting: {userId}", Nothing, Nothing)
    Else
      _session.Invoices.ExecuteSp("p_Acounting_MustAccount_Del", Params)
      SharedSession.Session.ApiClient.CreateAudit(BFOnline.Library.DTO.AdminLogInfo.EventTypes.DELETE, BFOnline.Library.DTO.AdminLogInfo.ActionTypes.User, dimension, Nothing, $"Accounting: {userId}", Nothing, Nothing)
    End If
  End Sub
  ''' <summary>
  ''' Collects the Dimension column of each returned row, in the order the procedure returns them.
  ''' The list is empty when the user has none.
  ''' </summary>
  Public Function MustAccountGet(ByVal userId As String) As List(Of String)
    Dim result As New List(Of String)
    Dim Params As New List(Of QueryParameter)
    Params.Add(New QueryParameter("@userlogin", DbType.String, userId))
    Using DR As New DataResult("p_Acounting_MustAccount_Get", Params, QueryDestination.Local, _session)
      If DR.RowCount > 0 Then
        For Each row As DataRow In DR.Rows
          result.Add(row("Dimension").ToString)
        Next
      End If
    End Using
    Return result
  End Function
  ''' <summary>
  ''' Returns an empty string when approval may go ahead, otherwise the message to show. Example:
  ''' for dimensions Dept and Proj the query becomes "...WHERE (ISNULL([Dept], '') = '' OR
  ''' ISNULL([Proj], '') = '') AND ItemId = '&lt;id&gt;'". If any line leaves either column empty,
  ''' the heading is appended and then every must-account dimension is listed, not only the empty
  ''' ones.
  ''' </summary>
  Public Function CanApprove(documentId As Guid) As String
    ' Under selective accounting, a user with no required dimensions gets approval at once and no
    ' query is run.
    If _session.Users.CurrentUser.MustAccount.Count = 0 Then
      If _session.Accounting.SelectiveAccounting = True Then
        Return ""
      End If
    End If

    Dim Params As New List(Of QueryParameter)
    Params.Add(New QueryParameter("@id", DbType.Guid, documentId))
    Params.Add(New QueryParameter("@userid", DbType.String, _session.Users.CurrentUser.UserLogin))
    Dim Result As New System.Text.StringBuilder
    ' Needs the procedure to return at least one row with a result column; the text of that column
    ' is the start of the message.
    Result.Append(_session.Invoices.ExecuteSp("p_Acounting_CanApprove", Params).Tables(0).Rows(0)("result").ToString)
    If _session.Users.CurrentUser.MustAccount.Count > 0 Then
      Dim vSql As New System.Text.StringBuilder
      vSql.Append("SELECT COUNT(*) AS Antal FROM Accounting WHERE (")
      Dim vFirst As Boolean = True
      For Each mustaccount As String In _session.Users.CurrentUser.MustAccount
        If vFirst Then
          vFirst = False
        Else
          vSql.Append(" OR ")
        End If
        ' Each dimension name is used as a column of the Accounting table, bracket-quoted by
        ' QuoteIdentifier.
        vSql.Append("ISNULL(" + QuoteIdentifier(mustaccount) + ", '') = ''")
      Next
      vSql.Append(") AND ItemId = '" + documentId.ToString + "'")
      If CInt(_session.Invoices.ExecuteSQL(vSql.ToString).Tables(0).Rows(0)("antal")) > 0 Then
        ' A line break is added only when the procedure already gave text, so the message never
        ' starts with an empty line.
        If Result.Length > 0 Then
          Result.AppendLine()
        End If
        Result.Append("En eller flere af nedenstående felter er ikke udfyldt:")
        For Each mustAccount As String In _session.Users.CurrentUser.MustAccount
          Result.Append(ControlChars.NewLine + "        " + _session.Translate.GetColumnText("KONTERING", mustAccount, mustAccount))
        Next
      End If
    End If
    Return Result.ToString
  End Function

  ''' <summary>
  ''' Wraps the name in square brackets and doubles each closing bracket, so "a]b" becomes "[a]]b]"
  ''' and is read as one identifier.
  ''' </summary>
  Private Shared Function QuoteIdentifier(ByVal name As String) As String
    Return "[" + name.Replace("]", "]]") + "]"
  End Function

  ''' <summary>
  ''' True only when the configuration value is exactly "1". Any other value, including an empty
  ''' one, gives False.
  ''' </summary>
  Public ReadOnly Property SelectiveAccounting As Boolean
    Get
      If _session.Configuration.GetKeyValue("SelectiveAccounting") = "1" Then
        SelectiveAccounting = True
      Else
        SelectiveAccounting = False
      End If
    End Get
  End Property
  ''' <summary>
  ''' Adds one accounting line for the full Amount on the creditor's default account, owned by the
  ''' current user, then raises onReloadAccounting. It returns without action for a blank creditor
  ''' name, an unknown creditor, a blank default account, a zero amount, or an item that already has
  ''' an accounted amount. Any exception is swallowed.
  ''' </summary>
  Public Sub MakeDefaultAccounting(ByVal ItemId As Guid, CreditorName As String, Amount As Double)
    Try

      If CreditorName.Trim = "" Then Return
      Dim Creditor As BFOnline.Library.DTO.CreditorInfo = _session.Creditors.GetByName(CreditorName)
      If Creditor Is Nothing Then Return
      If Creditor.DefaultAccount.Trim = "" Then Return
      If Amount = 0 Then Return
      Dim accountingstatus As ItemAccountingStatus = GetAccountingstatus(ItemId)
      If accountingstatus = ItemAccountingStatus.None Then
        ' The amount goes into the SQL as a literal, so a comma decimal separator becomes a dot:
        ' 1234,5 is written as 1234.5.
        Dim s As String = Amount.ToString.Replace(",", ".")
        ' Single quotes in the text values are doubled for the SQL literals. The account name
        ' comes from GetAccountName.
        Dim sql As String = "insert into accounting (ItemId,OwnerName,KontoNr,Amount,kontonavn) values('" + ItemId.ToString + "','" + Replace(_session.Users.CurrentUser.UserLogin, "'", "''") + "','" + Replace(Creditor.DefaultAccount, "'", "''") + "'," + s + ",'" + Replace(GetAccountName(Creditor.DefaultAccount), "'", "''") + "')"
        _session.Invoices.ExecuteSQL(sql)
        RaiseEvent onReloadAccounting()
      End If

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Returns ACCOUNTNAME from the first matching AccountSchedule row. It returns "" when there is
  ''' no dataset, table or row, and on any error.
  ''' </summary>
  Public Function GetAccountName(ByVal AccountNumber As String) As String
    Try

      Dim sql As String = "select accountname from AccountSchedule where accountnumber='" + Replace(AccountNumber, "'", "''") + "'"
      Dim ds As DataSet = _session.Invoices.ExecuteSQL(sql)
      If ds Is Nothing Then Return ""
      If ds.Tables.Count = 0 Then Return ""
      If ds.Tables(0).Rows.Count = 0 Then Return ""

      Return ds.Tables(0).Rows(0).Item("ACCOUNTNAME").ToString

    Catch ex As Exception
      Return ""
    End Try

  End Function

  ''' <summary>
  ''' Both totals are rounded to two decimals before they are compared, so 100.004 against 100.0
  ''' counts as equal. The order of the checks matters: both zero gives Equals, then an accounted
  ''' total of zero gives None whatever the item total is. After that, f=100, v=60 gives TooMuch and
  ''' f=100, v=120 gives TooLittle. On an exception the error is reported and the enum's zero value
  ''' is returned.
  ''' </summary>
  Public Function GetAccountingstatus(ByVal itemId As Guid) As ItemAccountingStatus
    Try

      Dim f As Double = Math.Round(GetTotalAmount(itemId), 2)
      Dim v As Double = Math.Round(GetTotalAccountedAmount(itemId), 2)

      If f = 0 And v = 0 Then Return ItemAccountingStatus.Equals
      If v = 0 Then Return ItemAccountingStatus.None
      If f > v Then Return ItemAccountingStatus.TooMuch
      If f < v Then Return ItemAccountingStatus.TooLittle
      If f = v Then Return ItemAccountingStatus.Equals
      Return ItemAccountingStatus.None

    Catch ex As Exception
      _session.Exceptions.Report("Accounting.GetAccountingstatus(Id=" + itemId.ToString + "):" + ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Sum of the item's accounting lines. It returns 0 when there is no dataset or on any error,
  ''' including a missing row or a DBNull Amount that cannot convert to Double.
  ''' </summary>
  Public Function GetTotalAccountedAmount(ByVal itemId As Guid) As Double
    Try
      Dim Params(0) As System.Data.SqlClient.SqlParameter
      Params(0) = New SqlClient.SqlParameter
      Params(0).DbType = DbType.Guid
      Params(0).ParameterName = "@ItemId"
      Params(0).Value = itemId
      Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Accounting_GetTotalAmount", Params)
      If ds Is Nothing Then Return 0.0

      Dim Amount As Double = ds.Tables(0).Rows(0).Item("Amount")
      Return Amount

    Catch ex As Exception
      Return 0.0
    End Try
  End Function
  ''' <summary>
  ''' The item's own total amount. It returns 0 when the dataset, table or row is missing, and on
  ''' any error.
  ''' </summary>
  Public Function GetTotalAmount(ByVal ItemId As Guid) As Double
    Try
      Dim Params(0) As System.Data.SqlClient.SqlParameter
      Params(0) = New SqlClient.SqlParameter
      Params(0).DbType = DbType.Guid
      Params(0).ParameterName = "@ItemId"
      Params(0).Value = ItemId
      Dim ds As DataSet = _session.Invoices.ExecuteSp("p_GetItemTotalAsmount", Params)
      If ds Is Nothing Then Return 0.0
      If ds.Tables.Count < 1 Then Return 0.0
      If ds.Tables(0).Rows.Count < 1 Then Return 0.0

      Dim Amount As Double = ds.Tables(0).Rows(0).Item("Amount")
      Return Amount

    Catch
      Return 0.0
    End Try

  End Function
  ''' <summary>
  ''' Stores the status as its integer value through a stored procedure. Errors are ignored.
  ''' </summary>
  Public Sub SetAccountingStatus(ByVal ItemId As Guid, ByVal Status As ItemAccountingStatus)
    Try

      Dim s As Integer = Status
      Dim Params(1) As System.Data.SqlClient.SqlParameter
      Params(0) = New SqlClient.SqlParameter
      Params(0).DbType = DbType.Guid
      Params(0).ParameterName = "@ItemId"
      Params(0).Value = ItemId
      Params(1) = New SqlClient.SqlParameter
      ' The parameter is typed Int16, so every enum value must fit in that range.
      Params(1).DbType = DbType.Int16
      Params(1).ParameterName = "@Status"
      Params(1).Value = s

      _session.Invoices.ExecuteSp("p_SetAccountingStatus", Params)

    Catch ex As Exception
    End Try

  End Sub

End Class
