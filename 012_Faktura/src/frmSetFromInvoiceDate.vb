' Lets the current user set a lower date limit for invoices and switch that limit on or off. The
' constructor reads both per-user search settings and fills the picker and checkbox. Save writes
' both values back to the user settings and to Session.Configuration, then closes the form.
' Toggling the checkbox enables or disables the picker.
Imports Syveza.SharedSession

Public Class frmSetFromInvoiceDate

    Dim _date As Date
    Dim _dateAsString As String = ""
    Dim _useDate As Boolean = True

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        _dateAsString = Session.Users.getSearchSetting(Session.Users.CurrentUser.Id, "INVOICES_DATE_DELIMITER")
        ' A stored "0" means no date was set yet, so the picker falls back to
        ' Session.MinInvoiceDate.
        If _dateAsString = "0" Then
            _date = Session.MinInvoiceDate
        Else
            ' CDate parses the text that Button1_Click saved with Date.ToString.
            _date = CDate(_dateAsString)
        End If

        _useDate = CBool(Session.Users.getSearchSetting(Session.Users.CurrentUser.Id, "USE_INVOICES_DATE_DELIMITER"))
        useInvoiceLoadDate.Checked = _useDate
        invoiceLoadDate.Value = _date
        invoiceLoadDate.Enabled = _useDate
        Me.Text = Session.Translate.GetText("Date_Delimiter")
        Me.Date_Delimiter_Description.Text = Session.Translate.GetText("Date_Delimiter_Description")
        Me.Date_Delimiter_Description.TextAlign = ContentAlignment.TopLeft
        Me.useInvoiceLoadDate.Text = Session.Translate.GetText("Activate")
        Me.Button1.Text = Session.Translate.GetText("SAVE")
        Me.Button2.Text = Session.Translate.GetText("CANCEL")
        ' The picker cannot go past today, so no later limit can be chosen.
        invoiceLoadDate.MaxDate = Date.Today

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Both settings are stored as strings; Checked.ToString gives "True" or "False", which
        ' CBool reads back in the constructor.
        Session.Users.updateSearchSetting(Session.Users.CurrentUser.Id,
                                              "USE_INVOICES_DATE_DELIMITER", Me.useInvoiceLoadDate.Checked.ToString)
        Session.Users.updateSearchSetting(Session.Users.CurrentUser.Id,
                                              "INVOICES_DATE_DELIMITER", Me.invoiceLoadDate.Value.ToString)

        ' The live session configuration is updated as well, so code reading it sees the new
        ' values in the running session.
        Session.Configuration.UseDateDelimiter = useInvoiceLoadDate.Checked
        Session.Configuration.DateDelimiterString = invoiceLoadDate.Value.ToString

        Me.Close()
    End Sub

    Private Sub useInvoiceLoadDate_CheckedChanged(sender As Object, e As EventArgs) Handles useInvoiceLoadDate.CheckedChanged
        invoiceLoadDate.Enabled = Me.useInvoiceLoadDate.Checked
    End Sub
End Class
