' Builds one search-filter row for an invoice field and reads the user's criteria back as
' query-ready strings, where "" means no value given. initialize shows the input panel that
' matches the field's column type. Any other type sets IsVisible to False and raises HideMe during
' the call, so a listener must be attached before initialize. For creditor fields, the search
' button opens a picker and raises onCreditorChanged, so the owner can fill related rows through
' SetValue.
Imports Syveza.Entities
Imports Syveza.BatchFlow4.Controls

Public Class ctrlSuperSearchField

    Public Event HideMe(ByVal c As Control)
    Public Event onCreditorChanged(ByVal c As Entities.Creditor)

    Private _field As InvoiceField = Nothing
    Private _IsVisible As Boolean = True

    Public Sub initialize(ByVal field As InvoiceField)
        lblCaption.Text = Session.Translate.GetColumnText("STANDARD", field.ColumnName, field.ColumnName)
        _field = field
        Select Case field.ColumnType
            Case Enumerations.enumColumnType.BIT
                ' The list is cleared first so a repeated initialize does not stack items; the
                ' order blank, yes, no is what GetBolValue's indexes rely on.
                cboBol.Items.Clear()
                cboBol.Items.Add("")
                cboBol.Items.Add(Session.Translate.GetText("YES"))
                cboBol.Items.Add(Session.Translate.GetText("NO"))
                panel_Boolean.Visible = True
            Case Enumerations.enumColumnType.DATO
                panel_Date.Visible = True
            Case Enumerations.enumColumnType.MONEY
                panel_number.Visible = True
            Case Enumerations.enumColumnType.TEXTFIELD
                panel_Text.Visible = True
            Case Enumerations.enumColumnType.CREDITOR
                panel_Text.Visible = True
                ' Creditor fields reuse the text panel and add the picker button.
                btnTxtSearch.Visible = True
            Case Else
                _IsVisible = False
                RaiseEvent HideMe(Me)
        End Select

    End Sub

    Public ReadOnly Property iField() As InvoiceField
        Get
            Return _field
        End Get
    End Property

    Public ReadOnly Property IsVisible() As Boolean
        Get
            Return _IsVisible
        End Get
    End Property

    Public Sub SetValue(ByVal s As String)
        txtText.Text = s
    End Sub


    Private Sub btnTxtSearch_Click(sender As Object, e As EventArgs) Handles btnTxtSearch.Click

        Using frm As New frmCreditors
        Call frm.Initialize(True, "", True)

        ' Only an OK result with a selected creditor changes anything. The text shows the
        ' creditor's name, while Tag keeps the creditor object itself.
        If frm.ShowDialog(Me) = DialogResult.OK Then
            If Not frm.SelectedCreditor Is Nothing Then
                txtText.Text = frm.SelectedCreditor.Name
                txtText.Tag = frm.SelectedCreditor
                RaiseEvent onCreditorChanged(frm.SelectedCreditor)
            End If
        End If
        End Using

    End Sub

    Public Function GetBolValue() As String
        ' Index 1 (YES) gives "1" and index 2 (NO) gives "0". The blank item and no selection (-1)
        ' both give "".
        Select Case cboBol.SelectedIndex
            Case 0
                Return ""
            Case 1
                Return "1"
            Case 2
                Return "0"
            Case Else
                Return ""
        End Select
    End Function

    Public Function GetStringValue() As String
        Return txtText.Text
    End Function

    Public Function GetDate1() As String
        ' An empty editor gives "" instead of a date, so the caller can tell that no date was
        ' entered.
        If dt1.HasValue = False Then
            Return ""
        End If
        Return SQlDate(CDate(CType(dt1, Infragistics.Win.UltraWinEditors.UltraDateTimeEditor).Value))
    End Function

    Public Function GetDate2() As String
        If dt2.HasValue = False Then
            Return ""
        End If
        Return SQlDate(CDate(CType(dt2, Infragistics.Win.UltraWinEditors.UltraDateTimeEditor).Value))
    End Function

    Public Function GetNum1() As String
        If IsNumeric(txtNum1.Text) Then
            ' The number is written with a dot as the decimal mark for the query, so 12,5 is returned as 12.5.
            Return CDbl(txtNum1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Else
            ' Anything else typed is handed on, for the search to refuse; an empty box gives "".
            Return txtNum1.Text.Trim()
        End If
    End Function

    Public Function GetNum2() As String
        ' This is the same conversion as GetNum1, applied to the second number box.
        If IsNumeric(txtnum2.Text) Then
            Return CDbl(txtnum2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Else
            Return txtnum2.Text.Trim()
        End If
    End Function

    ''' <summary>
    ''' Builds year-month-day with month and day padded to two digits, so month 3, day 7 ends in
    ''' -03-07 whatever the current culture's date format is.
    ''' </summary>
    Private Function SQlDate(ByVal d As Date) As String
        Return d.Year.ToString & "-" & d.Month.ToString.PadLeft(2, "0"c) & "-" & d.Day.ToString.PadLeft(2, "0"c)
    End Function


End Class
