' Loads and saves a customer's postal address through server-side stored procedures, creating a
' new Database for each call. GetCustomerAddress runs LoadAddress, which fills the
' _CustomerAddress field that it then returns, so each load overwrites that field. Errors go to
' the session's exception reporter and are not thrown to the caller.
Imports System.Data.SqlClient
Imports Syveza.Entities

Public Class CustomerInformation

  Private _session As Session
  ''' <summary>
  ''' Result of the last LoadAddress call. It is reset to Nothing at the start of each load.
  ''' </summary>
  Private _CustomerAddress As CustomerAddress

  Public Sub New(ByRef ses As Session)

    _session = ses

  End Sub

  Private Sub LoadAddress(CustomerId As Guid)
    Try

      Dim Params(0) As SqlClient.SqlParameter
      Params(0) = New SqlParameter
      With Params(0)
        .DbType = DbType.Guid
        .ParameterName = "@CustomerId"
        .Value = CustomerId
      End With

      ' If ExecuteSpServer throws, the field stays Nothing. Once the call succeeds, a fresh empty
      ' address is in place before any rows are read, so no tables or no rows yield an empty
      ' address.
      _CustomerAddress = Nothing
      Dim Db As New Database(_session)
      Dim ds As DataSet = Db.ExecuteSpServer("p_CustomerAddress_Get", Params)
      _CustomerAddress = New CustomerAddress
      If ds.Tables.Count = 0 Then Exit Sub

      ' With several rows, each one overwrites all the fields, so the last row wins.
      For Each r As DataRow In ds.Tables(0).Rows
        ' DBNull columns become empty strings, so no address property is left Nothing by a
        ' database null.
        If r("Street1").Equals(DBNull.Value) = True Then _CustomerAddress.Street1 = "" Else _CustomerAddress.Street1 = r.Item("Street1").ToString
        If r("Street2").Equals(DBNull.Value) = True Then _CustomerAddress.Street2 = "" Else _CustomerAddress.Street2 = r.Item("Street2").ToString
        If r("ZipCode").Equals(DBNull.Value) = True Then _CustomerAddress.ZipCode = "" Else _CustomerAddress.ZipCode = r.Item("ZipCode").ToString
        If r("Town").Equals(DBNull.Value) = True Then _CustomerAddress.Town = "" Else _CustomerAddress.Town = r.Item("Town").ToString
        If r("Country").Equals(DBNull.Value) = True Then _CustomerAddress.Country = "" Else _CustomerAddress.Country = r.Item("Country").ToString
        If r("CountryCode").Equals(DBNull.Value) = True Then _CustomerAddress.CountryCode = "" Else _CustomerAddress.CountryCode = r.Item("CountryCode").ToString
      Next
    Catch ex As Exception
      _session.Exceptions.Report("Syveza.CompanyInformation(" + CustomerId.ToString + "): " + ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Never returns Nothing: a failed load is replaced by a new empty address.
  ''' </summary>
  Public Function GetCustomerAddress(CustomerId As Guid) As CustomerAddress
    LoadAddress(CustomerId)
    If _CustomerAddress Is Nothing Then
      Return New CustomerAddress
    Else
      Return _CustomerAddress
    End If
  End Function
  ''' <summary>
  ''' Returns True when the save procedure returns no result tables and False when it returns any.
  ''' On an exception it reports the error and returns False, the Boolean default.
  ''' </summary>
  Public Function SaveCustomerAddress(CustomerId As Guid, CustomerAddress As CustomerAddress) As Boolean

    Try

      Dim Params(6) As SqlClient.SqlParameter
      Params(0) = New SqlParameter("@CustomerId", DbType.Guid)
      Params(0).Value = CustomerId
      Params(1) = New SqlParameter("@Street1", DbType.String)
      Params(1).Value = CustomerAddress.Street1
      Params(2) = New SqlParameter("@Street2", DbType.String)
      Params(2).Value = CustomerAddress.Street2
      Params(3) = New SqlParameter("@ZipCode", DbType.String)
      Params(3).Value = CustomerAddress.ZipCode
      Params(4) = New SqlParameter("@Town", DbType.String)
      Params(4).Value = CustomerAddress.Town
      Params(5) = New SqlParameter("@Country", DbType.String)
      Params(5).Value = CustomerAddress.Country
      Params(6) = New SqlParameter("@CountryCode", DbType.String)
      Params(6).Value = CustomerAddress.CountryCode

      Dim Db As New Database(_session)
      Dim ds As DataSet = Db.ExecuteSpServer("p_CustomerAddress_Save", Params)
      If (ds.Tables.Count = 0) Then
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      _session.Exceptions.Report("Syveza.CompanyInformation.SaveCustomerAddres(" + CustomerId.ToString + "): " + ex.Message, ex)
    End Try
  End Function
End Class
