' Reads one item row into a typed object and converts its amount into another currency.
' CreateByItemId works on any instance holding a session and returns a fresh ItemRow rather than
' filling the one it is called on. ExchangeRate resolves the row's currency through the session's
' ExchangeRate object on every read. ConvertAmount passes that rate and the amount to Convert.
Imports Syveza.Invoices.db
Imports System.Data.SqlClient

Namespace Entities

Public Class ItemRow
    Private _session As Session
    Private _ItemId As Guid = Guid.Empty
    Private _DocId As Integer = 0
    Private _Created As Date
    Private _Owner As String = String.Empty
    Private _Amount As Double = 0
    Private _ERPExport As Boolean = False
    Private _IsCreditNote As Boolean = False
    Private _CurrencyCode As String = String.Empty

    Public Sub New(ByRef session As Session)
        _session = session
    End Sub
    Public Function CreateByItemId(ByVal itemId As Guid) As ItemRow
        Try
            ' An item id with no row throws on Rows(0), and the catch reports the error and
            ' returns Nothing.
            Dim row As DataRow = _session.Invoices.GetItemsRowById(itemId).Tables(0).Rows(0)
            Dim ir As ItemRow = New ItemRow(_session)

            Dim AmountFieldName As String = _session.Configuration.GetKeyValue("AmountField")
            ' The amount column is named by the AmountField key, with "Belob" used when the key is
            ' empty.
            If AmountFieldName.Length = 0 Then AmountFieldName = "Belob"
            Dim amt As Object = row(AmountFieldName)

            ' A null amount reads as 0 instead of failing the whole load.
            If amt.Equals(DBNull.Value) Then
                ir.Amount = 0.0
            Else
                ir.Amount = CDbl(amt)
            End If
            ' These columns must be non-null, because CDate, CInt and CBool throw on DBNull and
            ' the method then returns Nothing; CurrencyCode tolerates null since DBNull converts
            ' to an empty string.
            ir.Created = CDate(row("Created"))
            ir.CurrencyCode = row("CurrencyCode").ToString
            ir.DocId = CInt(row("DocId"))
            ir.ERPExport = CBool(row("ERP_Export"))
            ir.IsCreditNote = CBool(row("IsCreditNote"))
            ir.ItemId = itemId

            If row("Owner").Equals(DBNull.Value) Then
                ir.Owner = String.Empty
            Else
                ir.Owner = row("Owner").ToString
            End If

            Return ir
        Catch ex As Exception
            _session.Exceptions.Report("ItemRow.CreateById():" + ex.Message, ex)
            Return Nothing
        End Try
    End Function
    Public Function CreateByDocumentId(ByVal Id As Guid) As ItemRow
        Return Nothing
    End Function
    Public Property ItemId() As Guid
        Get
            Return _ItemId
        End Get
        Set(ByVal value As Guid)
            _ItemId = value
        End Set
    End Property
    Public Property DocId() As Integer
        Get
            Return _DocId
        End Get
        Set(ByVal value As Integer)
            _DocId = value
        End Set
    End Property
    Public Property Created() As Date
        Get
            Return _Created
        End Get
        Set(ByVal value As Date)
            _Created = value
        End Set
    End Property
    Public Property Owner() As String
        Get
            Return _Owner
        End Get
        Set(ByVal value As String)
            _Owner = value
        End Set
    End Property
    Public Property Amount() As Double
        Get
            Return _Amount
        End Get
        Set(ByVal value As Double)
            _Amount = value
        End Set
    End Property
    Public Property ERPExport() As Boolean
        Get
            Return _ERPExport
        End Get
        Set(ByVal value As Boolean)
            _ERPExport = value
        End Set
    End Property
    Public Property IsCreditNote() As Boolean
        Get
            Return _IsCreditNote
        End Get
        Set(ByVal value As Boolean)
            _IsCreditNote = value
        End Set
    End Property
    Public Property CurrencyCode() As String
        Get
            Return _CurrencyCode
        End Get
        Set(ByVal value As String)
            _CurrencyCode = value
        End Set
    End Property
    Public ReadOnly Property ExchangeRate() As ExchangeRate
        Get
            ' An empty currency code resolves to the DefaultCurrency rate and an unknown code to a
            ' rate of 0; the lookup runs again on each read.
            Return _session.ExchangeRate.GetByExchangeRateByCode(_CurrencyCode)
        End Get
    End Property
    Public ReadOnly Property ConvertAmount(ByVal ToExchangeRate As ExchangeRate) As Double
        Get
            If _Amount.Equals(DBNull.Value) Then
                Return 0.0
            Else
                ' Converts from this row's currency to the target: an amount of 200 at rate 7.45
                ' into a target of rate 1 gives 1490. A target of Nothing, or a failed lookup of
                ' this row's rate, makes the result -1.
                Return _session.ExchangeRate.Convert(Me.ExchangeRate, ToExchangeRate, _Amount)
            End If
        End Get
    End Property
End Class
End Namespace
