' Reads the dimensions set up for selective accounting and, for a given dimension, the items the
' current user may use, through stored procedures on the session. GetDimensions turns each row
' into an AccountingSelDimension with row2item. UserItems returns the raw DataSet.
Imports Syveza.Entities
Imports System.Data

Public Class AccountingSelective

  Private _session As Session

  Public Sub New(ByRef ses As Session)
    _session = ses
  End Sub

  Public Function GetDimensions() As List(Of AccountingSelDimension)
    Dim result As New List(Of AccountingSelDimension)
    Using DR As New DataResult("p_Acounting_Selective_GetDimensions", _session)
      If DR.RowCount > 0 Then
        For Each row As DataRow In DR.Rows
          result.Add(row2item(row))
        Next
      End If
    End Using
    Return result
  End Function
  Private Function row2item(row As DataRow) As AccountingSelDimension
    Dim result As New AccountingSelDimension(_session)
    ' The id column must hold a Guid string, otherwise the Guid constructor throws and the whole
    ' load fails.
    result.Id = New Guid(row("id").ToString)
    result.Caption = row("caption").ToString
    result.ColumnName = row("columnname").ToString
    result.LookupListReturncolumnName = row("LookupListReturncolumnName").ToString
    result.LookupListSQL = row("LookupListSQL").ToString
    Return result
  End Function
  ''' <summary>
  ''' The user is always the session's current user, so callers cannot ask on behalf of someone
  ''' else.
  ''' </summary>
  Public Function UserItems(ByVal dimension As String) As DataSet
    Dim params As New List(Of QueryParameter)
    params.Add(New QueryParameter("@userlogin", DbType.String, _session.Users.CurrentUser.UserLogin))
    params.Add(New QueryParameter("@dimension", DbType.String, dimension))
    Return _session.Invoices.ExecuteSp("p_Acounting_Selective_GetUserItems", params)
  End Function

End Class
