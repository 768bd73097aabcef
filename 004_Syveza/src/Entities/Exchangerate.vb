' Holds currency rates and converts amounts between currencies. One class serves both as a rate
' record (code, description, rate) and as a lookup service bound to a session. Lookups first fill
' a per-instance list of all rates from p_GetCurrencyRates, then search it by code, ignoring case.
' Only GetByExchangeRateByCode falls back to p_GetCurrencyRate for a code the list lacks, and
' there an empty code is replaced by the DefaultCurrency configuration key.
Imports Syveza.Invoices.db
Imports System.Data.SqlClient

Namespace Entities
Public Class ExchangeRate
    Private _Code As String = String.Empty
    Private _Description As String = String.Empty
    ''' <summary>
    ''' Nothing assigned to a Decimal gives 0, so a rate that was never loaded reads as zero.
    ''' </summary>
    Private _Rate As Decimal = Nothing
    ''' <summary>
    ''' Filled lazily by LoadExchangeRates on this instance's first lookup; each rate record stored
    ''' in it has its own empty list.
    ''' </summary>
    Private _ExchangeRates As List(Of ExchangeRate) = New List(Of ExchangeRate)
    Private _session As Session

    Public Overrides Function ToString() As String
        Return _Code
    End Function
    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal value As String)
            _Code = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
    Public Property CurrencyRate() As Decimal
        Get
            Return _Rate
        End Get
        Set(ByVal value As Decimal)
            _Rate = value
        End Set
    End Property
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    ''' <summary>
    ''' Divides by the target rate and then multiplies by the source rate: 100 with a source rate of
    ''' 7.45 and a target rate of 1 gives (100 / 1) * 7.45 = 745. Any exception, such as a currency
    ''' that is Nothing, makes the result -1.
    ''' </summary>
    Public Function Convert(ByVal FromCurrency As ExchangeRate, ByVal ToCurrency As ExchangeRate, ByVal Value As Double) As Double
        Dim DestinationValue As Double = 0

        Try
            DestinationValue = (Value / ToCurrency.CurrencyRate) * FromCurrency.CurrencyRate
        Catch ex As Exception
            DestinationValue = -1
        End Try

        Return DestinationValue
    End Function
    Public Function GetByExchangeRateByCode(ByVal Code As String) As ExchangeRate
        ' The list is searched before the empty-code substitution below, so an empty code resolves
        ' to the default only after it misses here.
        Dim er As ExchangeRate = GetExchangeRateFromCache(Code)
        If Not er Is Nothing Then
            Return er
        End If

        Try
            If Code.Trim() = "" Then
                Code = _session.Configuration.GetKeyValue("DefaultCurrency")
            End If

            Dim d As Database = New Database(_session)
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter
            Params(0).DbType = DbType.String
            Params(0).ParameterName = "@Code"
            Params(0).Value = Code

            ' The record is built before the query, so a code the database doesn't know comes back
            ' with rate 0 and an empty description rather than Nothing.
            er = New ExchangeRate(_session)
            er.Code = Code

            Dim ds As DataSet = d.ExecuteSpServer("p_GetCurrencyRate", Params)
            If Not ds Is Nothing Then
                If Not ds.Tables.Count = 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        Dim row As DataRow = ds.Tables(0).Rows(0)
                        er.CurrencyRate = row("ExchangeRate")
                        er.Description = row("Description").ToString()
                    End If
                End If
            End If

            Return er
        Catch ex As Exception
            ' Reports the error and returns Nothing, so no other currency's rate stands in.
            _session.Exceptions.Report("ExchangeRate.GetByExchangeRateByCode():" + ex.Message, ex)
            Return Nothing
        End Try
    End Function
    Public Function GetExchangeCodes() As List(Of String)
        ' An empty list triggers a load; if loading yields nothing, every call tries again.
        If _ExchangeRates.Count = 0 Then
            LoadExchangeRates()
        End If

        Dim l As List(Of String) = New List(Of String)
        For Each er As ExchangeRate In _ExchangeRates
            l.Add(er.Code)
        Next

        Return l
    End Function
    ''' <summary>
    ''' Searches only the loaded list, with no database fallback, so a default code missing from
    ''' p_GetCurrencyRates gives Nothing.
    ''' </summary>
    Public Function GetDefaultCurrency() As ExchangeRate
        Dim cur As String = _session.Configuration.GetKeyValue("DefaultCurrency")

        Return GetExchangeRateFromCache(cur)
    End Function
    ''' <summary>
    ''' Returns the class's own list object, so changes a caller makes to it change what later
    ''' lookups search.
    ''' </summary>
    Public Function GetExchangeRates() As List(Of ExchangeRate)
        If _ExchangeRates.Count = 0 Then
            LoadExchangeRates()
            Return _ExchangeRates
        End If
        Return _ExchangeRates
    End Function
    Private Function GetExchangeRateFromCache(ByVal Code As String) As ExchangeRate
        If _ExchangeRates.Count = 0 Then
            LoadExchangeRates()
        End If

        For Each er As ExchangeRate In _ExchangeRates
            If er.Code.ToUpper = Code.ToUpper() Then
                Return er
            End If
        Next

        Return Nothing
    End Function
    Public Function GetExchangeRateByDocumentId(ByVal Docid As Guid) As ExchangeRate
        Try
            ' isnull turns a null currency into an empty string, so the check below treats missing
            ' and blank codes alike; a missing item row throws and the catch returns Nothing.
            Dim sql As String = "select isnull(currencycode,'') as currencycode from items where id='" + Docid.ToString() + "'"
            Dim ds As DataSet = _session.Invoices.ExecuteSQL(sql)
            Dim currencyCode As String = ds.Tables(0).Rows(0)("currencycode").ToString()

            If Not currencyCode = "" Then
                Return GetExchangeRateFromCache(currencyCode)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Private Sub LoadExchangeRates()
        Try
            ' Clearing first makes a reload replace the list rather than append to it; if a row
            ' fails midway, the list keeps the rows read so far.
            _ExchangeRates.Clear()
            Dim c As Database = New Database(_session)
            Dim ds As DataSet = c.ExecuteSpServer("p_GetCurrencyRates", Nothing)
            If Not ds Is Nothing Then
                For Each row As DataRow In ds.Tables(0).Rows
                    Dim er As ExchangeRate = New ExchangeRate(_session)
                    er.Code = row("Code").ToString()
                    er.CurrencyRate = row("ExchangeRate")
                    er.Description = row("Description").ToString()
                    _ExchangeRates.Add(er)
                Next
            End If
        Catch ex As Exception
            _session.Exceptions.Report("ExchangeRate.LoadExchangerates():" + ex.Message, ex)
        End Try
    End Sub
End Class
End Namespace
