''' <summary>
''' Holds one customer's postal address in six string fields and moves addresses to and from the
''' database through stored procedures. GetCustomerAddress runs p_CustomerAddress_Get for a customer
''' id and returns the raw DataSet. It also keeps the session it is given. SaveCustomerAddress sends
''' the fields of a passed CustomerAddress to p_CustomerAddress_Save through that kept session, so
''' GetCustomerAddress must run first on the same instance. Failures in either method are reported
''' through the session's Exceptions object instead of being thrown.
''' </summary>
Public Class CustomerAddress
    Private _session As Session
    Private _Street1 As String
    Private _Street2 As String
    Private _ZipCode As String
    Private _Town As String
    Private _Country As String
    Private _CountryCode As String

    ''' <summary>
    ''' All six fields start as empty strings, so a new instance sends empty strings, not nulls, to
    ''' the save procedure unless a property is set to Nothing.
    ''' </summary>
    Public Sub New()
        _Street1 = ""
        _Street2 = ""
        _ZipCode = ""
        _Town = ""
        _Country = ""
        _CountryCode =""
    End Sub
    Public Property [Street1] As String
        Get
            Return _Street1
        End Get
        Set(ByVal value As String)
            _Street1 = value
        End Set
    End Property

    Public Property [Street2] As String
        Get
            Return _Street2
        End Get
        Set(ByVal value As String)
            _Street2 = value
        End Set
    End Property

    Public Property [ZipCode] As String
        Get
            Return _ZipCode
        End Get
        Set(ByVal value As String)
            _ZipCode = value
        End Set
    End Property

    Public Property [Town] As String
        Get
            Return _Town
        End Get
        Set(ByVal value As String)
            _Town = value
        End Set
    End Property

    Public Property [Country] As String
        Get
            Return _Country
        End Get
        Set(ByVal value As String)
            _Country = value
        End Set
    End Property


    Public Property [CountryCode] As String
        Get
            Return _CountryCode
        End Get
        Set(ByVal value As String)
            _CountryCode = value
        End Set
    End Property

    Public Function GetCustomerAddress(CustomerId As Guid, ByRef ses As Session) As DataSet

        Try

            ' This is the only assignment of _session. SaveCustomerAddress and both Catch blocks
            ' depend on it, so on a fresh instance Save has no session until Get has run.
            _session = ses

            Dim Params(0) As SqlClient.SqlParameter


            Params(0) = New SqlClient.SqlParameter
            Params(0).DbType = DbType.Guid
            Params(0).ParameterName = "@CustomerId"
            Params(0).Value = CustomerId

            Dim dba As New Entities.Database(_session)
            Dim Res As DataSet = dba.ExecuteSpServer("p_CustomerAddress_Get", Params)

            ' No result set and a result set with zero rows both give Nothing. The Catch path also
            ' ends with Nothing, so callers cannot tell a missing address from a failure.
            If Res.Tables.Count = 0 Then
                Return Nothing
            End If

            If Res.Tables(0).Rows.Count = 0 Then
                Return Nothing
            End If

            Return Res

        Catch ex As Exception
            ' After reporting, control falls out of the function, which then returns Nothing.
            _session.Exceptions.Report("CustomerAddress.Get(" & CustomerId.ToString & "): " & ex.Message, ex)
            
        End Try
    End Function


    ''' <summary>
    ''' Saves the fields of the CustomerAddress argument, not those of this instance, keyed by
    ''' CustomerId.
    ''' </summary>
    Public Function SaveCustomerAddress(CustomerId As Guid,CustomerAddress As Syveza.CustomerAddress) As Boolean

        Try


            ' An upper bound of 6 gives seven parameters: the Guid id first, then the six address
            ' fields as strings.
            Dim Params(6) As SqlClient.SqlParameter

            Params(0) = New SqlClient.SqlParameter
            Params(0).DbType = DbType.Guid
            Params(0).ParameterName = "@CustomerId"
            Params(0).Value = CustomerId

            Params(1) = New SqlClient.SqlParameter
            Params(1).DbType = DbType.String
            Params(1).ParameterName = "@Street1"
            Params(1).Value = CustomerAddress.Street1

            Params(2) = New SqlClient.SqlParameter
            Params(2).DbType = DbType.String
            Params(2).ParameterName = "@Street2"
            Params(2).Value = CustomerAddress.Street2

            Params(3) = New SqlClient.SqlParameter
            Params(3).DbType = DbType.String
            Params(3).ParameterName = "@ZipCode"
            Params(3).Value = CustomerAddress.ZipCode

            Params(4) = New SqlClient.SqlParameter
            Params(4).DbType = DbType.String
            Params(4).ParameterName = "@Town"
            Params(4).Value = CustomerAddress.Town

            Params(5) = New SqlClient.SqlParameter
            Params(5).DbType = DbType.String
            Params(5).ParameterName = "@Country"
            Params(5).Value = CustomerAddress.Country

            Params(6) = New SqlClient.SqlParameter
            Params(6).DbType = DbType.String
            Params(6).ParameterName = "@CountryCode"
            Params(6).Value = CustomerAddress.CountryCode



            Dim dba As New Entities.Database(_session)
            Dim Res As DataSet = dba.ExecuteSpServer("p_CustomerAddress_Save", Params)

            ' Success is read as the procedure returning no result set, and any returned table,
            ' even an empty one, yields False. After a caught exception the function returns False
            ' by default.
            If Res.Tables.Count = 0 Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            _session.Exceptions.Report("CutomerAddress.SaveCustomerAddress(" & CustomerId.ToString & "): " & ex.Message, ex)
        End Try

    End Function

End Class
