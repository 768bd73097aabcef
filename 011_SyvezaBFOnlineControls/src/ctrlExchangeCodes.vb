' Shows every exchange rate in a list and converts an entered amount from a chosen currency into
' each listed one. initialize sets up the list and currency combo, defaults the amount to 1 and
' fills one row per rate through GetCodes. Each row keeps its ExchangeRate in Tag, which Calculate
' reads to fill the converted-value column. Calculate reruns whenever the amount text changes, the
' combo selection changes or the combo loads.
Imports Syveza.Entities
Public Class ctrlExchangeCodes
    Public Sub initialize()
        lblFrom.Text = Session.Translate.GetText("CURRENCY")
        lw.HideSelection = False
        lw.MultiSelect = True

        cboCur.Initialize()
        ' Preselects the current user's currency as the source currency.
        cboCur.SetSelectedByCode(Session.ExchangeRate.GetByExchangeRateByCode(Session.Users.CurrentUser.CurrencyCode).Code)

        ' Setting the text raises TextChanged, but rows are only added afterwards, so that first
        ' Calculate has no rows to update.
        txtAmount.Text = "1"
        GetCodes()
    End Sub

    Private Sub GetCodes()
        For Each ex As Syveza.Entities.ExchangeRate In Session.ExchangeRate.GetExchangeRates
            Dim li As ListViewItem
            li = lw.Items.Add(ex.Code)
            li.Tag = ex
            ' Column 1 holds the converted amount; this placeholder is overwritten by Calculate.
            li.SubItems.Add("0")
            li.SubItems.Add(ex.Description)
        Next
    End Sub

    Private Sub Calculate()
        ' Non-numeric input blanks every converted value instead of showing stale results.
        If Not IsNumeric(txtAmount.Text) Then
            ClearValues()
            Exit Sub
        End If

        Dim fromCur As ExchangeRate = cboCur.SelectedItem
        If fromCur Is Nothing Then
            ClearValues()
            Exit Sub
        End If

        Dim amount As Decimal = CDec(txtAmount.Text)

        Dim se As System.Collections.IEnumerator = lw.Items.GetEnumerator
        While Not se Is Nothing AndAlso se.MoveNext
            Dim li As ListViewItem = CType(se.Current, ListViewItem)
            Dim ex As Syveza.Entities.ExchangeRate = CType(li.Tag, ExchangeRate)
            ' Rounds to four decimals, for example 12.345678 becomes 12.3457.
            li.SubItems(1).Text = Math.Round(Session.ExchangeRate.Convert(fromCur, ex, amount), 4).ToString
        End While
    End Sub

    Private Sub ClearValues()
        Dim se As System.Collections.IEnumerator = lw.Items.GetEnumerator
        While Not se Is Nothing AndAlso se.MoveNext
            Dim li As ListViewItem = CType(se.Current, ListViewItem)
            li.SubItems(1).Text = ""
        End While

    End Sub

    Private Sub cboCur_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCur.Load
        Calculate()
    End Sub

    Private Sub txtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged
        Calculate()
    End Sub

    Private Sub cboCur_SelectionChanged() Handles cboCur.SelectionChanged
        Calculate()
    End Sub
End Class
