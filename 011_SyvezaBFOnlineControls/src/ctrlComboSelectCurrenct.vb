''' <summary>
''' Wraps a combo box of session exchange rates and keeps the chosen rate in _Selected, which the
''' combo's change handler updates before raising SelectionChanged. The list is filled once, by
''' Initialize or by SetSelectedByCode when it is empty. Setting SelectedItem or calling
''' SetSelectedByCode drives the combo itself. CurrencyCode falls back to the session's default
''' currency while nothing is selected.
''' </summary>
Public Class ctrlComboSelectCurrenct
    Event SelectionChanged()
    Private _Selected As Syveza.Entities.ExchangeRate = Nothing

    Public Sub Initialize()
        LoadCurrencyCodes()
    End Sub

    Public ReadOnly Property CurrencyCode As String
        Get
            If _Selected Is Nothing Then
                Return SharedSession.Session.ExchangeRate.GetDefaultCurrency().Code
            Else
                Return _Selected.Code
            End If
        End Get
    End Property

    Public Property SelectedItem As Syveza.Entities.ExchangeRate
        Get
            Return _Selected
        End Get
        Set(value As Syveza.Entities.ExchangeRate)
            _Selected = value
            cboCur.SelectedItem = _Selected
        End Set
    End Property

    Public Sub SetSelectedByCode(Code As String)
        If cboCur.Items.Count = 0 Then LoadCurrencyCodes()
        For Each eRate As Syveza.Entities.ExchangeRate In cboCur.Items
            ' Both sides are upper-cased, so "eur" matches "EUR". A code that matches no item
            ' leaves the current selection unchanged.
            If eRate.Code.ToUpper() = Code.ToUpper() Then
                cboCur.SelectedItem = eRate
                Exit Sub
            End If
        Next
    End Sub

    Private Sub LoadCurrencyCodes()
        If cboCur.Items.Count > 0 Then Exit Sub
        cboCur.Items.Clear()
        For Each Exchange As Syveza.Entities.ExchangeRate In SharedSession.Session.ExchangeRate.GetExchangeRates
            cboCur.Items.Add(Exchange)
        Next
    End Sub

    Private Sub cboCur_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCur.SelectedIndexChanged
        Try
            Dim eRate As Syveza.Entities.ExchangeRate = cboCur.SelectedItem
            _Selected = eRate
            RaiseEvent SelectionChanged()
        Catch ex As Exception
            ' If the selected item cannot be read as an ExchangeRate, the selection is cleared, so
            ' CurrencyCode returns the default code.
            _Selected = Nothing
        End Try
    End Sub
End Class
