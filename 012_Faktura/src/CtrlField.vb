Imports System.IO
Imports BFOnline.Creditor
Imports Syveza
Imports Syveza.BFOnline.Library.DTO
Imports Syveza.Entities

Public Class ctrlField
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Holds the font file loaded once by the shared constructor, for every instance of the
    ''' control. Invisible is built from the collection's first family at the default font size.
    ''' </summary>
    Private Shared ReadOnly Fonts As New System.Drawing.Text.PrivateFontCollection
    Private Shared ReadOnly Invisible As Font

    ''' <summary>
    ''' Each instance has its own creditor lookup bound to the shared session. SetRisikaImage and
    ''' the creditor branch of SetValue use it to fetch a creditor record by the text in the
    ''' creditor box.
    ''' </summary>
    Private _credLib As BFOnline.Creditor.Creditors = New BFOnline.Creditor.Creditors(SharedSession.Session)

    ' Test Invisible
    Shared Sub New()
        ' The shared constructor runs once, before the type is first used. Any failure, such as a
        ' missing file or an empty family list, is reported and leaves Invisible as Nothing, but
        ' construction of the control still goes on.
        Try
            ' Looks for Invisible.ttf in the folder of the running assembly, not in the current
            ' working directory.
            Fonts.AddFontFile(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), "Invisible.ttf"))
            Invisible = New System.Drawing.Font(Fonts.Families(0), DefaultFont.Size)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.New(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Used to indicate that document that contains this field
    ''' is currently locked and cannot be edited.
    ''' </summary>
    Private _documentIsLocked As Boolean = False

    ''' <summary>
    ''' Read only by SetField and by the Enter handler, so setting it after SetField has run does
    ''' not re-colour or unlock the current editor until SetField is called again.
    ''' </summary>
    Public Property DocumentIsLocked As Boolean
        Get
            Return _documentIsLocked
        End Get
        Set(value As Boolean)
            _documentIsLocked = value
        End Set
    End Property

    ''' <summary>
    ''' Returns control for beeing used placed on reports
    ''' </summary>
    Public ReadOnly Property ControlHeight As Integer
        Get
            ' _Control is the editor that SetField picked for the column type. The height is 0
            ' before SetField has run, or when the column type matched none of its cases.
            If _Control IsNot Nothing Then
                Return _Control.Height
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Event that warns when Value is changed
    ''' </summary>
    Public Event onValueChanged()

    ''' <summary>
    ''' Event that warns when control is leaving
    ''' </summary>
    Public Event onLeaveField(Field As InvoiceField)

    ''' <summary>
    ''' Event that occurs when creditor filtering needs to be done
    ''' </summary>
    Public Event onCreditorFilter(sender As ctrlField, SearchString As String)

    ''' <summary>
    ''' Gives a debug text such as "Amount=12.5", or "Amount= NULL" when the value is Nothing.
    ''' DBNull is not Nothing and prints as an empty string, so it gives "Amount=".
    ''' </summary>
    Public Overrides Function ToString() As String
        If Not _field Is Nothing Then
            If _field.FieldValue Is Nothing Then
                Return _field.ColumnName & "= NULL"
            Else
                Return _field.ColumnName & "=" & _field.FieldValue.ToString
            End If
        Else
            Return MyBase.ToString
        End If
    End Function

    '================================================================================================
    ' Event handlers
    '================================================================================================
    ' Update
    Private Sub SetCaption()
        Try
            ' Asks the translator for the column text by the field's translator profile and column
            ' name, passing the raw label as the third argument. Unlike SetField, it sets the
            ' caption without appending the mandatory asterisk.
            lblLabel.Text = SharedSession.Session.Translate.GetColumnText(_field.ColumnTranslatorProfile, _field.ColumnName, _field.Label)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.SetCaption():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub DeInitialize()
        ' Only the template combo needs tearing down; the other editors get no explicit
        ' de-initialisation here.
        cboTemplate.DeInitialize()
    End Sub

    ''' <summary>
    ''' Sets control background color
    ''' </summary>
    ''' <param name="c">Color to set to control</param>
    Public Sub SetBackgroundColor(ByVal c As Color)
        Try
            ' Throws while _Control is still Nothing (before SetField, or for an unmatched column
            ' type); the exception is reported rather than passed on.
            _Control.BackColor = c
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.SetBackgroundColor():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns value of a field as string
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Try
                ' A Nothing field or value throws here, and the getter reports it and returns an
                ' empty string. DBNull converts to an empty string without an error.
                Return _field.FieldValue.ToString
            Catch ex As Exception
                SharedSession.Session.Exceptions.Report("ctrlField.StringValue():" & ex.Message, ex)
                Return String.Empty
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Binds the control to an invoice field. It picks one editor for the column type, shows it and
    ''' loads the value, applies the read-only or locked state, then runs the shared theme block at
    ''' the end. Only the editor for the current type is made visible here; other editors keep
    ''' whatever visibility they already had.
    ''' </summary>
    Public Sub SetField(ByVal f As InvoiceField)
        Try
            ' Removing before adding keeps exactly one subscription, even when SetField is called
            ' many times for the same control. The handler is removed again in ctrlField_Disposed.
            RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaption
            AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaption
            SharedSession.Session.Invoices.DebugMessage("ctrlField.SetField", f.ColumnName)
            _field = f
            ' Starts from the raw label; the translated caption only arrives through SetCaption
            ' when the language changes.
            lblLabel.Text = f.Label

            Select Case _field.ColumnType
                Case Enumerations.enumColumnType.eString
                    oTxt.Top = 0
                    oTxt.Visible = True
                    _Control = oTxt

                    ' DBNull becomes an empty box. A Nothing value throws on Equals, so the outer
                    ' Catch reports it and the control is left part-configured.
                    If Not f.FieldValue.Equals(DBNull.Value) Then oTxt.Text = f.FieldValue.ToString Else oTxt.Text = ""

                    ' Set text color
                    oTxt.ForeColor = Color.Black

                    ' The same three-way test recurs in every branch: the field is read-only, the
                    ' current tree item's rows are read-only, or the document is locked. Any one
                    ' of them makes the editor read-only.
                    If (_field.IsReadonly = True) Or (SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                        oTxt.ReadOnly = True
                        oTxt.BackColor = _ReadonlyColor
                        oTxt.AcceptsTab = True
                    Else
                        ' Mark creditor textbox red in case creditor is not valid
                        If _field.ColumnName.ToLower = "kreditorno" And _field.CreditorValid = False Then
                            ' Both colours come from configuration as HTML colour text, parsed by
                            ' ColorTranslator.FromHtml. In this branch ReadOnly keeps whatever
                            ' value it had before.
                            oTxt.BackColor = ColorTranslator.FromHtml(SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_BACKCOLOR"))
                            oTxt.ForeColor = ColorTranslator.FromHtml(SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_FORECOLOR"))
                        Else
                            oTxt.BackColor = Color.White
                            oTxt.ReadOnly = False
                        End If
                    End If

                ' List fields reuse the plain text box and add the search button beside it; typing
                ' is routed to the search window by oTxt_KeyPress.
                Case Enumerations.enumColumnType.eList
                    oTxt.Top = 0
                    oTxt.Visible = True
                    _Control = oTxt
                    btnSearch.Visible = True
                    btnSearch.Top = 2

                    If Not f.FieldValue.Equals(DBNull.Value) Then
                        oTxt.Text = f.FieldValue.ToString
                    Else
                        oTxt.Text = ""
                    End If

                    ' The read-only check below runs afterwards and sets the final ReadOnly and
                    ' BackColor. What this block adds, for a read-only field that has a search
                    ' list, is TabStop = False, so tabbing skips the box.
                    If f.SearchListName <> "" Then
                        If _field.IsReadonly Then
                            oTxt.ReadOnly = True
                            oTxt.BackColor = Color.White
                            oTxt.TabStop = False
                        End If
                    End If

                    If (_field.IsReadonly = True) Or (SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                        oTxt.ReadOnly = True
                        oTxt.BackColor = _ReadonlyColor
                    Else
                        oTxt.BackColor = Color.White
                        oTxt.ReadOnly = False
                    End If

                    ' Lav tekst sort
                    oTxt.ForeColor = Color.Black

                ' Creditor fields use their own text box, the creditor search button and the score
                ' image, which is placed at the same offset as the button.
                Case Enumerations.enumColumnType.eCreditor
                    txtCreditor.Top = 0
                    txtCreditor.Visible = True
                    _Control = txtCreditor
                    btnCreditor.Visible = True
                    btnCreditor.Top = 2
                    RisikaScore.Top = 2

                    If Not f.FieldValue.Equals(DBNull.Value) Then
                        txtCreditor.Text = f.FieldValue.ToString
                        ' Looks the creditor up by name to pick the score image, which means one
                        ' creditor lookup each time a creditor field is bound.
                        SetRisikaImage(f.FieldValue.ToString)
                    Else
                        txtCreditor.Text = ""
                    End If

                    ' Lav tekst sort
                    txtCreditor.ForeColor = Color.Black

                    If (_field.IsReadonly = True) Or (SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                        txtCreditor.ReadOnly = True
                        txtCreditor.BackColor = _ReadonlyColor
                    Else
                        ' Mark creditor textbox red in case creditor is not valid
                        If _field.CreditorValid = False Then
                            txtCreditor.BackColor = ColorTranslator.FromHtml(SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_BACKCOLOR"))
                            txtCreditor.ForeColor = ColorTranslator.FromHtml(SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_FORECOLOR"))
                        Else
                            txtCreditor.BackColor = Color.White
                            txtCreditor.ReadOnly = False
                        End If
                    End If

                ' This column type uses a drop-down whose items come from the list view named by
                ' the field.
                Case Enumerations.enumColumnType.eBoolean
                    oCbo.Top = 0
                    oCbo.Visible = True
                    _Control = oCbo
                    ' The items must be loaded before the Text is assigned below, otherwise no
                    ' item could match the stored value.
                    LoadComboData(f.ComboViewName)

                    oCbo.DropDownStyle = ComboBoxStyle.DropDownList
                    If Not f.FieldValue.Equals(DBNull.Value) Then
                        oCbo.Text = f.FieldValue.ToString
                    Else
                        oCbo.Text = ""
                    End If

                    If (_field.IsReadonly = True Or SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                        oCbo.Enabled = False
                        oCbo.BackColor = _ReadonlyColor
                    Else
                        oCbo.Enabled = True
                        oCbo.BackColor = Color.White
                    End If

                    oCbo.ForeColor = Color.Black

                ' Money is shown formatted but kept as a Double in _Money.
                Case Enumerations.enumColumnType.eMoney
                    txtMoney.Top = 0
                    txtMoney.Visible = True
                    _Control = txtMoney

                    ' TryParse runs before the DBNull check. DBNull gives an empty string, which
                    ' fails to parse and leaves _Money at 0. For example, a stored 1234.5 becomes
                    ' 1234.5 and is shown as "1,234.50" under an en-US culture, because "N" uses
                    ' two decimals with group separators.
                    Double.TryParse(f.FieldValue.ToString(), _Money)
                    If Not f.FieldValue.Equals(DBNull.Value) Then
                        txtMoney.Text = _Money.ToString("N")
                    Else
                        txtMoney.Text = String.Empty
                        ' Resetting to 0 makes txtMoney_Enter show an empty box for a null amount.
                        _Money = 0
                    End If

                    If (_field.IsReadonly = True Or SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                        txtMoney.ReadOnly = True
                        txtMoney.BackColor = _ReadonlyColor
                    Else
                        txtMoney.ReadOnly = False
                        txtMoney.BackColor = Color.White
                    End If

                    ' Lav tekst sort
                    txtMoney.ForeColor = Color.Black

                ' Boolean columns use the check box. CType throws for values that are not
                ' Boolean-like, such as "abc", and the Catch leaves the box unchecked.
                Case Enumerations.enumColumnType.eBool
                    oChk.Top = 0
                    oChk.Visible = True
                    _Control = oChk

                    Try
                        If Not f.FieldValue.Equals(DBNull.Value) Then
                            oChk.Checked = CType(f.FieldValue, Boolean)
                        Else
                            oChk.Checked = False
                        End If
                    Catch ex As Exception
                        oChk.Checked = False
                    End Try

                    ' A read-only check box stays enabled and tabbable, but AutoCheck = False
                    ' stops clicks from toggling it. oChk_Paint draws the read-only tint only when
                    ' AutoCheck is False.
                    If (_field.IsReadonly = True Or SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                        oChk.AutoCheck = False
                        oChk.TabStop = True
                    Else
                        oChk.Enabled = True
                        oChk.AutoCheck = True
                        oChk.BackColor = Color.White
                    End If

                    ' Lav tekst sort
                    oChk.ForeColor = Color.Black

                ' Long text columns use the note control with the same read-only rule as the text
                ' box.
                Case Enumerations.enumColumnType.eText
                    cNote.Top = 0
                    cNote.Visible = True
                    _Control = cNote

                    If Not f.FieldValue.Equals(DBNull.Value) Then
                        cNote.Text = f.FieldValue.ToString
                    Else
                        cNote.Text = ""
                    End If

                    If (_field.IsReadonly = True) Or (SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                        cNote.ReadOnly = True
                        cNote.BackColor = _ReadonlyColor
                    Else
                        cNote.ReadOnly = False
                        cNote.BackColor = Color.White
                    End If

                    ' Lav tekst sort
                    cNote.ForeColor = Color.Black

                Case Enumerations.enumColumnType.eDate
                    ' The DateFieldsAsText setting picks between a date picker (this branch) and a
                    ' plain text box holding a short date (the Else branch).
                    If Not SharedSession.Session.Configuration.DateFieldsAsText Then
                        cDato.Top = 0
                        ' These two visibilities only decide which control becomes _Control; the
                        ' If block further down sets the final visibility. Example: a read-only
                        ' field on editable rows in an unlocked document gives a hidden picker and
                        ' a visible text box, so _Control is oTxt.
                        cDato.Visible = If(_field.IsReadonly = True And SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly = False, False, True) Or _documentIsLocked
                        oTxt.Visible = If(_field.IsReadonly = False And SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly = False, False, True) Or _documentIsLocked

                        If cDato.Visible = True Then
                            _Control = cDato
                        Else
                            _Control = oTxt
                        End If

                        Dim nulldate As Boolean = False
                        Dim fdate As DateTime

                        If f.FieldValue.Equals(DBNull.Value) = False Then
                            If DateTime.TryParse(f.FieldValue.ToString, fdate) Then
                                Try
                                    ' Keeps only the date part, so any time of day in the stored
                                    ' value is dropped.
                                    cDato.Value = New DateTime(fdate.Year, fdate.Month, fdate.Day)
                                    cDato.Font = DefaultFont
                                Catch ex As Exception
                                End Try
                            Else
                                ' Text that cannot be parsed clears the picker and replaces the
                                ' field value with Nothing, not DBNull.
                                fdate = Now()
                                cDato.Value = Nothing
                                f.FieldValue = Nothing
                                nulldate = True
                            End If
                        Else
                            fdate = Now()
                            cDato.Value = Nothing
                            f.FieldValue = Nothing
                            nulldate = True
                        End If

                        ' A field that is read-only on rows that are otherwise editable, or any
                        ' locked document, is shown as a read-only text box holding the long date
                        ' in the current culture. Every other case shows the picker. When both
                        ' field and rows are read-only, the picker stays and gets the read-only
                        ' colour from the theme block at the end.
                        If (_field.IsReadonly = True And SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly = False) Or _documentIsLocked Then
                            cDato.Visible = False
                            oTxt.Visible = True
                            oTxt.Top = 0
                            oTxt.Text = If(cDato.HasValue = True, cDato.DateTime.ToLongDateString, "")
                            oTxt.ReadOnly = True
                            oTxt.BackColor = _ReadonlyColor
                        Else
                            cDato.Visible = True
                            oTxt.Visible = False
                            cDato.Top = 0
                            oTxt.BackColor = Color.White

                            cDato.BackColor = Color.White
                        End If
                    Else
                        ' Text mode shows the short date of the current culture, and an empty box
                        ' for null or unparseable values.
                        oTxt.Top = 0
                        oTxt.Visible = True
                        _Control = oTxt

                        Dim DT As Date = Nothing
                        If Not f.FieldValue.Equals(DBNull.Value) Then
                            If Date.TryParse(f.FieldValue.ToString, DT) Then
                                oTxt.Text = DT.ToShortDateString
                            Else
                                oTxt.Text = ""
                            End If
                        Else
                            oTxt.Text = ""
                        End If

                        ' The Tag keeps the parsed Date, or the default Date when parsing failed;
                        ' oTxt_Leave replaces it after re-parsing the typed text.
                        oTxt.Tag = DT

                        If (_field.IsReadonly = True) Or (SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                            ' _oTxt is the backing field that Visual Basic generates for the
                            ' WithEvents member oTxt, so it is the same text box.
                            _oTxt.ReadOnly = True
                            _oTxt.BackColor = _ReadonlyColor
                        Else
                            _oTxt.ReadOnly = False
                            _oTxt.BackColor = Color.White
                        End If
                    End If

                Case Enumerations.enumColumnType.eDisplay
                    ' Display columns hold a currency code. When read-only they are shown in the
                    ' text box; when editable, in the currency combo.
                    If (_field.IsReadonly = True Or SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                        _Control = oTxt
                        oTxt.Top = 0
                        oTxt.Visible = True
                        oTxt.ReadOnly = True
                        oTxt.Text = f.FieldValue.ToString

                        ' Lav tekst sort
                        oTxt.ForeColor = Color.Black

                        cboCurrency.Visible = False
                    Else
                        ' Items are cleared first so that binding again does not duplicate the
                        ' codes; the list holds the Code of each exchange rate the session
                        ' returns.
                        cboCurrency.Items.Clear()
                        cboCurrency.Items.AddRange(SharedSession.Session.ExchangeRate.GetExchangeRates.Select(Function(ex) ex.Code).ToArray)

                        _Control = cboCurrency
                        cboCurrency.Top = 0
                        cboCurrency.Visible = True

                        cboCurrency.Text = f.FieldValue.ToString()
                    End If
                    ' Runs in both cases, including the read-only one where the combo is hidden.
                    cboCurrency.ForeColor = Color.Black

                Case Enumerations.enumColumnType.eStepFlow
                    cboFlow.Top = 0
                    cboFlow.Visible = True

                    If _field.IsReadonly = True Or SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly Or _
                        _documentIsLocked Then
                        cboFlow.ShowButtons = False
                        cboFlow.Readonly = True
                    Else
                        If Not SharedSession.Session.Invoices.CurrentTreeItem Is Nothing Then
                            ' The flow buttons are shown only when the current tree item grants
                            ' Execute on the STARTFLOW permission.
                            cboFlow.ShowButtons = SharedSession.Session.Invoices.CurrentTreeItem.Permissions("STARTFLOW").Execute
                        Else
                            cboFlow.ShowButtons = False
                        End If
                        cboFlow.Readonly = False
                    End If

                    _Control = cboFlow
                    ' Initialize runs before the selection below, so the list exists when
                    ' SetSelectedById looks for the id.
                    cboFlow.Initialize()
                    cboFlow.ForeColor = Color.Black

                    If Not f.FieldValue.Equals(DBNull.Value) Then
                        ' If() falls back to an empty Guid only when the value is Nothing;
                        ' otherwise the value is converted to a Guid, and Guid.Empty clears the
                        ' selection instead of selecting.
                        Dim UID As Guid = If(f.FieldValue, CType(Nothing, Guid))
                        If UID.Equals(Guid.Empty) Then
                            cboFlow.ClearSelected()
                        Else
                            cboFlow.SetSelectedById(CType(f.FieldValue, Guid))
                        End If
                    Else
                        cboFlow.ClearSelected()
                    End If

                    cboFlow.ForeColor = Color.Black

                Case Enumerations.enumColumnType.eDocumentType
                    cboDocType.Top = 0
                    cboDocType.Visible = True
                    _Control = cboDocType
                    cboDocType.Initialize()
                    cboDocType.ForeColor = Color.Black
                    ' The stored value is converted with CInt; a DBNull leaves the combo at
                    ' whatever value Initialize gave it.
                    If Not IsDBNull(f.FieldValue) Then cboDocType.Value = CInt(f.FieldValue)

                    If _field.IsReadonly = True Or SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly Or _
                        _documentIsLocked Then
                        cboDocType.ReadOnly = True
                        cboDocType.BackColor = _ReadonlyColor
                        ' In read-only mode the document-type combo is also told to show its
                        ' invisible fields.
                        cboDocType.ShowInvisibleFields()
                    Else
                        cboDocType.ReadOnly = False
                        cboDocType.BackColor = Color.White
                    End If

                Case Enumerations.enumColumnType.eTemplate
                    cboTemplate.Top = 0
                    cboTemplate.Visible = True

                    _Control = cboTemplate
                    cboTemplate.Initialize()
                    cboTemplate.ForeColor = Color.Black

                    If Not f.FieldValue.Equals(DBNull.Value) Then
                        Dim UID As Guid = If(f.FieldValue, CType(Nothing, Guid))
                        If UID.Equals(Guid.Empty) Then
                            cboTemplate.ClearSelected()
                        Else
                            ' Template selection mirrors the flow combo: an empty Guid or DBNull
                            ' clears it, and any other value selects by id.
                            cboTemplate.SetTemplateSelectedById(CType(f.FieldValue, Guid))
                        End If
                    Else
                        cboTemplate.ClearSelected()
                    End If

                    If _field.IsReadonly = True Or SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly Or _
                        _documentIsLocked Then
                        cboTemplate.ShowButtons = False
                        cboTemplate.ReadOnly = True
                    Else
                        cboTemplate.ReadOnly = False
                        If Not SharedSession.Session.Invoices.CurrentTreeItem Is Nothing Then
                            ' Unlike the flow combo, the template buttons need no permission, only
                            ' a current tree item.
                            cboTemplate.ShowButtons = True
                        Else
                            cboTemplate.ShowButtons = False
                        End If
                    End If
                    cboTemplate.ForeColor = Color.Black
            End Select

            ' Mandatory fields get a trailing asterisk, for example "Amount" becomes "Amount*".
            If f.IsMandatory Then lblLabel.Text = lblLabel.Text & "*"

            ' Configure current theme
            If Not _Control Is Nothing Then
                ' The shared theme: a read-only editor gets the read-only colour, except the check
                ' box, whose look comes from oChk_Paint. The search button, creditor button and
                ' score image are hidden, which overrides any score image SetRisikaImage showed
                ' earlier.
                If (_field.IsReadonly = True Or SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly) Or _documentIsLocked Then
                    If Not _field.ColumnType = Enumerations.enumColumnType.eBool Then
                        _Control.BackColor = _ReadonlyColor
                    End If
                    btnSearch.Visible = False
                    btnCreditor.Visible = False
                    RisikaScore.Visible = False
                Else
                    _Control.TabStop = True
                End If

                ' Putting the editor first in this user control's tab order makes focus land on it
                ' when the control is tabbed into.
                _Control.TabIndex = 0
            End If
        Catch ex As Exception
            ' An exception anywhere above stops the remaining steps, so the editor may be visible
            ' but not yet coloured or locked.
            SharedSession.Session.Exceptions.Report("CtrlField.SetField():" & ex.Message, ex)
        End Try
    End Sub


    ' ================================================================================================
    ' Set control value (sets data to IF object, and calls LeaveField event)
    ' ================================================================================================
    Public Sub SetValue(ByVal Value As Object, ByVal Raise As Boolean)
        ' Writes a value from code into the editor and the field without the user typing. Each
        ' column type has its own independent If block. Raise decides whether onLeaveField fires
        ' at the end, so callers can update silently.
        Try
            If _field.ColumnType = Enumerations.enumColumnType.eString Then
                ' Value.ToString throws for Nothing; the outer Catch reports it, and then no event
                ' is raised.
                oTxt.Text = Value.ToString
                _field.FieldValue = Value
                ' Storing the value as the enter value makes ExecuteSearch treat this text as
                ' unchanged, so no search SQL runs on leave until the box is entered again.
                _enterValue = Value


                ' Validation of creditor field
                If SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_ENABLE_HIGHLIGHT") = "1" And _field.IsReadonly = False Then
                    If _field.ColumnName.ToLower = "kreditorno" Then
                        Select Case _field.CreditorValid
                            Case False
                                oTxt.BackColor = ColorTranslator.FromHtml(SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_BACKCOLOR"))
                                oTxt.ForeColor = ColorTranslator.FromHtml(SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_FORECOLOR"))
                            Case Else
                                oTxt.BackColor = Color.White
                                oTxt.ForeColor = Color.Black
                        End Select
                    End If

                End If

            End If

            If _field.ColumnType = Enumerations.enumColumnType.eList Then
                oTxt.Text = Value.ToString
                _field.FieldValue = Value
                _enterValue = Value
            End If

            If _field.ColumnType = Enumerations.enumColumnType.eCreditor Then
                txtCreditor.Text = Value.ToString
                _field.FieldValue = Value

                If Not Value.ToString() Is "" Then
                    If Not Value.ToString() Is Nothing Then
                        Dim CreditorPropertes As CreditorInfo = _credLib.GetByName(Value.ToString())                     ' Get creditor record

                        If Not CreditorPropertes Is Nothing Then
                            If Not CreditorPropertes.RisikaAssessment Is Nothing Then
                                Dim creditorRisika As RisikaAssessment = CreditorPropertes.RisikaAssessment
                                Dim risikaScore As String = creditorRisika.GetScore
                                If Not risikaScore Is Nothing Then
                                    RisikaTooltip.Active = True

                                    ' The score text is matched case-sensitively: "LOW", "MEDIUM"
                                    ' and "HIGH" get green, yellow and red images with a
                                    ' translated status tooltip, and any other text gets a grey
                                    ' image with the tooltip switched off. Here a missing score
                                    ' hides the image, while a creditor that is not found leaves
                                    ' the image as it was.
                                    Select Case risikaScore
                                        Case "LOW"
                                            RisikaTooltip.SetToolTip(Me.RisikaScore, SharedSession.Session.Translate.GetText(creditorRisika.GetStatusTranslationKey))
                                            Me.RisikaScore.Image = My.Resources.Risika_green
                                            Me.RisikaScore.Visible = True
                                        Case "MEDIUM"
                                            RisikaTooltip.SetToolTip(Me.RisikaScore, SharedSession.Session.Translate.GetText(creditorRisika.GetStatusTranslationKey))
                                            Me.RisikaScore.Image = My.Resources.Risika_yellow
                                            Me.RisikaScore.Visible = True
                                        Case "HIGH"
                                            RisikaTooltip.SetToolTip(Me.RisikaScore, SharedSession.Session.Translate.GetText(creditorRisika.GetStatusTranslationKey))
                                            Me.RisikaScore.Image = My.Resources.Risika_red
                                            Me.RisikaScore.Visible = True
                                        Case Else
                                            RisikaTooltip.Active = False
                                            Me.RisikaScore.Image = My.Resources.Risika_grey
                                            Me.RisikaScore.Visible = True
                                    End Select
                                Else
                                    RisikaTooltip.Active = False
                                    Me.RisikaScore.Visible = False
                                End If
                            End If
                        End If
                    End If
                End If


                ' Validation of creditor field
                If SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_ENABLE_HIGHLIGHT") = "1" And _field.IsReadonly = False Then
                    Select Case _field.CreditorValid
                        Case False
                            txtCreditor.BackColor = ColorTranslator.FromHtml(SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_BACKCOLOR"))
                            txtCreditor.ForeColor = ColorTranslator.FromHtml(SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_FORECOLOR"))
                        Case Else
                            txtCreditor.BackColor = Color.White
                            txtCreditor.ForeColor = Color.Black
                    End Select

                End If
            End If

            If _field.ColumnType = Enumerations.enumColumnType.eDisplay Then
                ' This branch checks only the field's own read-only flag, while SetField also
                ' considers read-only rows and the lock when choosing between the text box and the
                ' combo.
                If _field.IsReadonly = True Then
                    oTxt.Text = Value.ToString
                Else
                    cboCurrency.Text = Value.ToString
                End If
            End If

            If _field.ColumnType = Enumerations.enumColumnType.eMoney Then
                ' Read-only money fields ignore SetValue entirely. Example: "1500" gives _Money
                ' 1500, the box shows "1,500.00" under en-US and FieldValue is the Double.
                ' Non-numeric text such as "abc" gives "0" and a value of 0.
                If Not _field.IsReadonly = True Then
                    If Not IsNumeric(Value.ToString) Then
                        txtMoney.Text = "0"
                        _Money = 0
                    Else
                        _Money = CType(Value.ToString, Double)
                        txtMoney.Text = _Money.ToString("N")
                    End If
                    _field.FieldValue = _Money

                    ' The plain text box is given the same formatted text as the money box.
                    oTxt.Text = txtMoney.Text
                End If
            End If

            If _field.ColumnType = Enumerations.enumColumnType.eDate Then
                Try
                    ' The text is converted to a Date for the picker, while the field keeps the
                    ' original Value. If the conversion fails, both picker and field stay
                    ' unchanged.
                    cDato.Value = CType(Value.ToString, Date)
                    _field.FieldValue = Value
                Catch ex As Exception
                End Try
            End If

            If _field.ColumnType = Enumerations.enumColumnType.eDocumentType Then

                Try
                    ' An integer-like value such as "3" selects document type 3; a failed
                    ' conversion is swallowed and the field keeps its old value.
                    cboDocType.Value = CType(Value, Integer)
                    _field.FieldValue = Value
                Catch ex As Exception
                End Try
            End If

            If _field.ColumnType = Enumerations.enumColumnType.eStepFlow Then
                ' A disabled combo exits the whole Sub, which also skips the onLeaveField raise at
                ' the end. The template block below does the same.
                If Not cboFlow.Enabled Then Exit Sub
                ' DBNull and Guid.Empty both select by a default Guid, which is Guid.Empty, so
                ' both clear the choice the same way.
                If Value.Equals(DBNull.Value) Then
                    cboFlow.SetSelectedById(CType(Nothing, Guid))
                Else
                    If Value.Equals(Guid.Empty) Then
                        cboFlow.SetSelectedById(CType(Nothing, Guid))
                    Else
                        cboFlow.SetSelectedById(CType(Value, Guid))
                    End If
                End If
            End If

            If _field.ColumnType = Enumerations.enumColumnType.eTemplate Then
                If Not cboTemplate.Enabled Then Exit Sub

                If Value.Equals(DBNull.Value) Then
                    cboTemplate.SetTemplateSelectedById(CType(Nothing, Guid))
                Else
                    If Value.Equals(Guid.Empty) Then
                        cboTemplate.SetTemplateSelectedById(CType(Nothing, Guid))
                    Else
                        cboTemplate.SetTemplateSelectedById(CType(Value, Guid))
                    End If
                End If
            End If

            ' Reached only when no branch exited early and nothing threw.
            If Raise Then RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField():" & ex.Message, ex)
        End Try
    End Sub

    Dim newPropertyValue As String

#Region " Events "
    '================================================================================================
    ' Opdaterer tekstfeltten
    '================================================================================================
    Private Sub LoadComboData(ByVal ViewName As String)


        ' The debug message is written before the Try, so it appears even when loading fails.
        SharedSession.Session.Invoices.DebugMessage("ctrlField.LoadComboData", ViewName)

        Try
            ' Load data
            oCbo.Items.Clear()
            ' Fills the drop-down with the "name" column of the first table. A null DataSet or no
            ' tables leaves it empty, and a missing "name" column throws, which is reported with
            ' the items loaded so far.
            Dim Ds As DataSet = SharedSession.Session.Invoices.GetListView(ViewName)
            If Not Ds Is Nothing Then
                If Ds.Tables.Count > 0 Then
                    For Each row As DataRow In Ds.Tables(0).Rows
                        oCbo.Items.Add(row("name").ToString)
                    Next
                End If
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("LoadComboData():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles enter event for all controls
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ctrlField_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Try
            ' Field returns _field, so both tests check the same reference. _Control is assumed
            ' set; if it is Nothing the next line throws and the error is reported.
            If Field Is Nothing Or _field Is Nothing Then Exit Sub

            _Control.ForeColor = Color.Black
            ' Without a current tree item, the label colours and white background are skipped, but
            ' the black text colour has already been applied.
            If SharedSession.Session.Invoices.CurrentTreeItem Is Nothing Then Exit Sub

            SharedSession.Session.Invoices.DebugMessage("ctrlField.ctrlField_Enter", "")

            If Field.IsReadonly = False And SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly = False And Not _documentIsLocked Then
                _Control.BackColor() = Color.White
            End If

            ' While the field has focus its label turns red for mandatory fields and green
            ' otherwise; ctrlField_Leave turns it back to black.
            If _field.IsMandatory Then
                lblLabel.ForeColor() = Color.Red
            Else
                lblLabel.ForeColor() = Color.Green
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField_Enter():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles key pressed in all controls
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ctrlField_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Only fields with a search list react to keys at this level.
            If String.IsNullOrWhiteSpace(_field.SearchListName) Then Exit Sub
            Dim SearchText As String = String.Empty

            ' In Visual Basic, comparing a string with Nothing treats Nothing as empty, so both
            ' tests reject the same values. The prefill then comes from the current row's search
            ' edit column.
            If Not _field.SearchEditColumn = Nothing And Not _field.SearchEditColumn = String.Empty Then
                SearchText = SharedSession.Session.Invoices.CurrentRow(_field.SearchEditColumn).ToString
            End If

            ' F6 opens the search prefilled from the row. Any other key opens it with the key as
            ' text. For D0 to D9 the key code equals the ASCII digit, so Keys.D5 (53) gives "5";
            ' other keys give their enum name, such as Keys.A giving "A".
            If e.KeyCode = Keys.F6 And btnSearch.Visible Then
                OpenSearchWindow(SearchText)
            Else
                OpenSearchWindow(If(e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9, ChrW(CInt(e.KeyCode)).ToString, e.KeyCode.ToString))
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField_KeyDown():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles leave event for all controls
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ctrlField_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Try
            SharedSession.Session.Invoices.DebugMessage("ctrlField.ctrlField_Leave", "")
            lblLabel.ForeColor() = Color.Black
            ' Every time focus leaves the field the session saves the current row, so each edited
            ' field is saved straight away.
            SharedSession.Session.Invoices.SaveRowNow()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField_Leave():" & ex.Message, ex)
        End Try
    End Sub

    '================================================================================================
    ' ctrlField.oTxt
    '================================================================================================
    Private _enterValue As Object ' Used to compare leave value with enter value of the textbox. I case they differ - execute SQL. Else - do nothing (no need for including SQL)

    Private Sub oTxt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles oTxt.Enter
        oTxt.ForeColor = Color.Black
        ' Records the text on entry; ExecuteSearch compares against it and runs no SQL when the
        ' text is unchanged.
        _enterValue = oTxt.Text
    End Sub

    Private Sub oTxt_KeyDown(ByVal sender As [Object], ByVal e As System.Windows.Forms.KeyEventArgs) Handles oTxt.KeyDown
        Try
            ' Mark key handled
            e.Handled = True

            ' If press control is disabled, do not handle it
            Dim _color As Color = ColorTranslator.FromHtml(SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_BACKCOLOR"))
            If Not (oTxt.BackColor = Color.White Or oTxt.BackColor = _color Or oTxt.BackColor = _ReadonlyColor) Then
                e.SuppressKeyPress = True
                Exit Sub
            End If

            ' F6 here opens the search empty, while the control-level KeyDown fills it from the
            ' row's search edit column.
            If e.KeyCode = Keys.F6 And btnSearch.Visible Then
                OpenSearchWindow(String.Empty)
            End If

            ' Enter runs the search-and-fill at once, before leaving the box.
            If e.KeyCode = Keys.Enter Then ExecuteSearch()


            ' ---------------------------------------------------------------------------------------------------------------
            ' Nyt dynamisk find leverandør for flere systemer
            ' ---------------------------------------------------------------------------------------------------------------
            If _field.ColumnName.ToLower = "kreditorno" And (oTxt.BackColor = Color.White Or oTxt.BackColor = _color) And _field.IsReadonly = False Then
                If e.Shift Then Exit Sub                     ' Press shift disabled
                If e.Control Then Exit Sub                   ' Pres control disabled
                If e.Alt Then Exit Sub                       ' Press Alt disabled

                ' Key names are tested with Contains on this string, so single letters and "D0" to
                ' "D9" match, and NumPad digits match once "NUMPAD" is stripped (NumPad7 becomes
                ' "7"). Longer names such as "TAB" or "OEMMINUS" do not match and exit without
                ' searching.
                Dim CharAcceptList As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ-ÆØÅD0D1D2D3D4D5D6D7D8D9D0"

                ' Arrow keys, Backspace and Delete edit the box normally and never open the
                ' creditor search.
                If Not e.KeyCode = Keys.Left Then
                    If Not e.KeyCode = Keys.Right Then
                        If Not e.KeyCode = Keys.Back Then
                            If Not e.KeyCode = Keys.Delete Then

                                If Not CharAcceptList.Contains(e.KeyCode.ToString.ToUpper.Replace("NUMPAD", "")) Then
                                    Exit Sub
                                End If

                                e.SuppressKeyPress = False
                                ' The search text is the current text plus the typed character:
                                ' Keys.D7 appends "7" through ChrW(55), and Keys.K appends "k".
                                ShowCreditorSearchwindow(oTxt.Text & If(e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9, ChrW(CInt(e.KeyCode)).ToString, e.KeyCode.ToString.ToUpper.Replace("NUMPAD", "").ToLower))
                            End If
                        End If
                    End If
                End If

            End If

            ' Every path that reaches this line lets the key reach the box, even though Handled
            ' was set at the start.
            e.SuppressKeyPress = False
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.oTxt_KeyDown:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub oTxt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles oTxt.Leave
        Try
            ' Re-parses typed dates with the session parser, passing "DMY" as the order. A failure
            ' empties the box, and the Tag gets the parsed or default Date.
            If _field.ColumnType = Enumerations.enumColumnType.eDate And Not oTxt.ReadOnly Then
                Dim DT As New Date
                Try
                    DT = SharedSession.Session.Invoices.ParseDate(oTxt.Text, "DMY")
                    oTxt.Text = DT.ToShortDateString
                Catch ex As Exception
                    oTxt.Text = ""
                End Try

                oTxt.Tag = DT
            End If

            ' Search list/dropdown type
            ExecuteSearch()

            If Not _field.IsReadonly Then
                ' The box's text is written as is, so a date field in text mode stores its short
                ' date text.
                SharedSession.Session.Invoices.SetColumnValue(_field.ColumnName, oTxt.Text)
            End If

            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.oTxt_Leave:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub oTxt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oTxt.TextChanged
        Try
            ' Every change to oTxt.Text, including those made from code in SetField and SetValue,
            ' lands here and replaces FieldValue with the text.
            _field.FieldValue = oTxt.Text
            RaiseEvent onValueChanged()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.oTxt_TextChanged:" & ex.Message, ex)
        End Try
    End Sub

    '================================================================================================
    ' ctrlField.oCbo
    '================================================================================================
    Private Sub oCbo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles oCbo.Leave
        Try
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.oCbo_Leave:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub cboDocType_SelectionChanged(ByVal sender As Object, ByVal value As Integer) Handles cboDocType.SelectionChanged
        Try
            ' The guard allows the combo to raise a change before SetField has assigned a field;
            ' the event is still raised in that case.
            If Not IsNothing(_field) Then
                _field.FieldValue = value
            End If
            RaiseEvent onValueChanged()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cboDocType_SelectionChanged:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub oCbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oCbo.SelectedIndexChanged
        Try
            ' The event is raised before FieldValue is updated, so handlers that read the field
            ' during onValueChanged still see the previous value.
            RaiseEvent onValueChanged()
            _field.FieldValue = oCbo.Text
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.oCbo_SelectedIndexChanged:" & ex.Message, ex)
        End Try
    End Sub


    '================================================================================================
    ' ctrlMoney
    '================================================================================================
    Public ReadOnly Property Field As InvoiceField
        Get
            Return _field
        End Get
    End Property

    ''' <summary>
    ''' The raw amount behind txtMoney. The box shows it formatted, and txtMoney_Enter shows it
    ''' unformatted while editing.
    ''' </summary>
    Private _Money As Double = 0

    Private Sub txtMoney_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMoney.Enter
        Try
            ' When the field or the rows are read-only, the box keeps its formatted text on entry.
            If Not _field.IsReadonly And Not SharedSession.Session.Invoices.CurrentTreeItem.RowsReadOnly Then
                ' Shows the raw number for editing, such as "1234.5" in place of "1,234.50"; a
                ' zero amount shows an empty box.
                txtMoney.Text = _Money.ToString()
                If _Money = 0 Then txtMoney.Text = ""
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.txtMoney_Enter:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub txtMoney_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMoney.Leave
        Try
            ' Example: "1234.5" becomes 1234.5 and is shown as "1,234.50" under en-US, while
            ' non-numeric text becomes "0". The numeric value is written to the field, straight
            ' into the current row, and through SetColumnValue.
            If Not IsNumeric(txtMoney.Text) Then
                txtMoney.Text = "0"
                _Money = 0
            Else
                _Money = CType(txtMoney.Text, Double)
                txtMoney.Text = _Money.ToString("N")
            End If

            _field.FieldValue = _Money
            SharedSession.Session.Invoices.CurrentRow(_field.ColumnName) = _Money
            SharedSession.Session.Invoices.SetColumnValue(_field.ColumnName, _Money)

            ' The column that counts as the amount is named by the "AmountField" configuration
            ' key, compared ignoring case; only that column tells accounting the amount changed.
            If String.Equals(_field.ColumnName, SharedSession.Session.Configuration.GetKeyValue("AmountField"), StringComparison.OrdinalIgnoreCase) Then
                SharedSession.Session.Accounting.FireOnAmuntChanged(_Money)
            End If
        Catch ex As Exception
            ' On failure the field falls back to 0. The event after End Try is raised whether or
            ' not the Try succeeded.
            _field.FieldValue = 0
            SharedSession.Session.Exceptions.Report("ctrlField.txtMoney_Leave:" & ex.Message, ex)
        End Try
        RaiseEvent onLeaveField(_field)
    End Sub

    Private Sub txtMoney_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMoney.TextChanged
        Try
            RaiseEvent onValueChanged()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.txtMoney_TextChanged:" & ex.Message, ex)
        End Try
    End Sub


    '================================================================================================
    ' ctrlField.oChk
    '================================================================================================
    Private Sub oChk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oChk.CheckedChanged
        Try
            ' Raised before the field and row change. Each toggle, including the one SetField
            ' causes by setting Checked, is written straight into the current row.
            RaiseEvent onValueChanged()
            _field.FieldValue = oChk.Checked
            SharedSession.Session.Invoices.CurrentRow(_field.ColumnName) = oChk.Checked
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.oChk_CheckedChanged:" & ex.Message, ex)
        End Try
    End Sub

    '================================================================================================
    ' ctrlField.txtNote 
    '================================================================================================
    Private Sub cNote_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cNote.Leave
        Try
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cNote_Leave:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub cNote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cNote.TextChanged
        Try
            ' Same order as the other change handlers: listeners are told before FieldValue holds
            ' the new text.
            RaiseEvent onValueChanged()
            _field.FieldValue = cNote.Text
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cNote_TextChanged:" & ex.Message, ex)
        End Try
    End Sub

    '================================================================================================
    ' ctrlSearch
    '================================================================================================
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Dim st As String = String.Empty
            ' The button fills the search from the current row's search edit column, the same way
            ' F6 does in ctrlField_KeyDown.
            If Not _field.SearchEditColumn = Nothing And Not _field.SearchEditColumn = String.Empty Then
                st = SharedSession.Session.Invoices.CurrentRow(_field.SearchEditColumn).ToString
            End If

            OpenSearchWindow(st)

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.btnSearch_Click:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub OpenSearchWindow(ByVal searchText As String)
        Try
            ' The search form is modal and owned by this control, and Using disposes it once it
            ' closes. Any selection comes back through onSelected into SearchViewPostBack before
            ' ShowDialog returns.
            Using f As New frmSearchView
                AddHandler f.onSelected, AddressOf SearchViewPostBack
                ' The search form is given this field and the starting text.
                f.Initialize(_field, searchText)
                f.ShowDialog(Me)
            End Using
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.OpenSearchWindow:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub SearchViewPostBack(ByVal List As List(Of SearchListReturnColumn))
        Try
            ' Each returned column is written into its target column of the current row. Columns
            ' with an empty value are skipped so they do not overwrite existing data. A Nothing
            ' value throws, which stops the remaining columns.
            For Each Column As SearchListReturnColumn In List
                If Column.Value.ToString.Length > 0 Then
                    SharedSession.Session.Invoices.SetColumnValue(Column.toColumnName, Column.Value)
                End If
            Next
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.SearchViewPostBack:" & ex.Message, ex)
        End Try
    End Sub

    '================================================================================================
    ' ctrlDate
    '================================================================================================

    Private Sub cDato_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cDato.Leave
        Try
            ' The event is raised before the row is updated, so listeners still see the old column
            ' value. The row gets DBNull when the picker is empty.
            RaiseEvent onLeaveField(_field)
            SharedSession.Session.Invoices.CurrentRow(_field.ColumnName) = If(cDato.HasValue, cDato.Value, Convert.DBNull)
            SharedSession.Session.Invoices.SetColumnValue(_field.ColumnName, cDato.Value)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cDato_Leave:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub cboDocType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDocType.Leave
        Try
            RaiseEvent onLeaveField(_field)
            SharedSession.Session.Invoices.CurrentRow(_field.ColumnName) = cboDocType.Value
            SharedSession.Session.Invoices.SetColumnValue(_field.ColumnName, cboDocType.Value)
            ' The session is told about the new document type only after the row holds it.
            SharedSession.Session.Invoices.DocumentTypeChanged(cboDocType.Value)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cDato_Leave:" & ex.Message, ex)
        End Try
    End Sub


    Private Sub cDato_ValueChanged(ByVal Sender As Object, ByVal Argument As EventArgs) Handles cDato.ValueChanged
        Try
            RaiseEvent onValueChanged()

            ' A cleared picker stores Nothing in the field rather than DBNull; the row only gets
            ' DBNull on leave.
            If Not cDato.Value Is Nothing Then
                _field.FieldValue = cDato.Value
                cDato.Font = DefaultFont
            Else
                _field.FieldValue = Nothing
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cDato_ValueChanged: " & ex.Message, ex)
        End Try
    End Sub


    '================================================================================================
    ' ctrlCreditor
    '================================================================================================
    Private Sub btnCreditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreditor.Click
        Try
            ShowCreditorSearchwindow("")
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.btnCreditor_Click:" & ex.Message, ex)
        End Try
    End Sub


    Private Sub ShowCreditorSearchwindow(ByVal SearchString As String)

        Try
            ' Initialize receives True and the text typed so far. Only OK with a non-null
            ' selection reaches SetCreditor; Cancel changes nothing.
            Using x As New BFOnline.Creditor.CreditorsForm

                x.Initialize(True, SearchString)

                ' Get info from user, then set it with SetCreditor
                If x.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim cRecord As CreditorInfo = x.SelectedCreditor

                    If cRecord Is Nothing Then Exit Sub
                    SetCreditor(cRecord)
                End If
            End Using

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.ShowCreditorSearchwindow:" & ex.Message, ex)
        End Try

    End Sub

    Private Sub SetRisikaImage(CreditorName As String)
        ' Nothing and empty names return without touching the image or tooltip.
        If CreditorName Is Nothing Then Exit Sub
        If CreditorName = "" Then Exit Sub

        Dim CreditorPropertes As CreditorInfo = _credLib.GetByName(CreditorName)                     ' Get creditor record

        ' Outcomes: a creditor that is not found gets a grey image and the NO_RISIKA_DATA tooltip;
        ' a creditor without an assessment is left as it was; an assessment without a score sets
        ' that tooltip but hides the image; otherwise the score picks green, yellow, red or grey.
        If Not CreditorPropertes Is Nothing Then
            If Not CreditorPropertes.RisikaAssessment Is Nothing Then
                Dim creditorRisika As RisikaAssessment = CreditorPropertes.RisikaAssessment
                Dim risikaScore As String = creditorRisika.GetScore
                If Not risikaScore Is Nothing Then
                    RisikaTooltip.Active = True

                    Select Case risikaScore
                        Case "LOW"
                            RisikaTooltip.SetToolTip(Me.RisikaScore, SharedSession.Session.Translate.GetText(creditorRisika.GetStatusTranslationKey))
                            Me.RisikaScore.Image = My.Resources.Risika_green
                            Me.RisikaScore.Visible = True
                        Case "MEDIUM"
                            RisikaTooltip.SetToolTip(Me.RisikaScore, SharedSession.Session.Translate.GetText(creditorRisika.GetStatusTranslationKey))
                            Me.RisikaScore.Image = My.Resources.Risika_yellow
                            Me.RisikaScore.Visible = True
                        Case "HIGH"
                            RisikaTooltip.SetToolTip(Me.RisikaScore, SharedSession.Session.Translate.GetText(creditorRisika.GetStatusTranslationKey))
                            Me.RisikaScore.Image = My.Resources.Risika_red
                            Me.RisikaScore.Visible = True
                        Case Else
                            RisikaTooltip.Active = False
                            Me.RisikaScore.Image = My.Resources.Risika_grey
                            Me.RisikaScore.Visible = True
                    End Select
                Else
                    RisikaTooltip.SetToolTip(Me.RisikaScore, SharedSession.Session.Translate.GetText("NO_RISIKA_DATA"))
                    RisikaTooltip.Active = True
                    Me.RisikaScore.Visible = False
                End If
            End If
        Else
            RisikaTooltip.SetToolTip(Me.RisikaScore, SharedSession.Session.Translate.GetText("NO_RISIKA_DATA"))
            RisikaTooltip.Active = True
            Me.RisikaScore.Image = My.Resources.Risika_grey
            Me.RisikaScore.Visible = True
        End If
    End Sub


    ' Creditor postback
    Public Sub SetCreditor(ByVal Creditor As CreditorInfo)

        Try
            ' Check if creditor record specified
            If Creditor Is Nothing Then Exit Sub
            ' A creditor whose id equals its type's default (Nothing) is treated as no selection.
            If Creditor.id = Nothing Then Exit Sub

            ' The score image is refreshed from the chosen creditor's name before any columns are
            ' mapped.
            SetRisikaImage(Creditor.Name)

            ' Map creditor fields to current row
            For Each Column As ColumnMapping In SharedSession.Session.Invoices.GetColumnMappings("CRED")
                ' Values with empty text are skipped. A property that returns Nothing throws on
                ' ToString, which aborts the remaining mappings but not the due-date step below.
                If Creditor.GetProperty(Column.SourceColumn).ToString.Length > 0 Then
                    Dim value As Object = Creditor.GetProperty(Column.SourceColumn)
                    ' Values whose text equals Guid.Empty's text are skipped, so an unset
                    ' identifier does not overwrite the column.
                    If value IsNot Nothing AndAlso value.ToString() <> Guid.Empty.ToString() Then

                        ' Validation of creditor field
                        If SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_ENABLE_HIGHLIGHT") = "1" And Column.DestinationColumn.ToLower = "kreditorno" Then
                            ' Filling the creditor column from a chosen record marks it valid for
                            ' the highlight, in both the field and the session.
                            _field.CreditorValid = True
                            SharedSession.Session.Invoices.SetCreditorIsValid(Column.DestinationColumn, True)


                        End If


                        SharedSession.Session.Invoices.SetColumnValue(Column.DestinationColumn, value)
                    End If
                End If
            Next
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.SetCreditor2:" & ex.Message, ex)
        End Try


        ' Get due date by adding payment days extender value
        Try
            ' Runs in its own Try, so it still happens when mapping failed. Example: 30 payment
            ' days sets Forfalds_dato to today plus 30; zero or negative days leave it as it was.
            If Creditor.PaymentDays > 0 Then
                Dim DueDate As Date = Today.AddDays(Creditor.PaymentDays)
                SharedSession.Session.Invoices.SetColumnValue("Forfalds_dato", DueDate)
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.SetCreditor():" & ex.Message, ex)
        End Try

    End Sub

    '================================================================================================
    ' ctrlCreditor
    '================================================================================================
    Private Sub txtCreditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCreditor.KeyDown
        Try
            txtCreditor.ForeColor = Color.Black

            If e.Shift Then Exit Sub                     ' Press shift disabled
            If e.Control Then Exit Sub                   ' Pres control disabled
            If e.Alt Then Exit Sub                       ' Press Alt disabled

            ' Select Acceptlist
            Dim CharAcceptList As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ-ÆØÅD0D1D2D3D4D5D6D7D8D9D0"        ' Added dash for searching like "2-6" in creditor names.

            ' Unlike oTxt_KeyDown, NumPad keys are not stripped here, so "NUMPAD5" does not match
            ' and opens no search.
            If CharAcceptList.Contains(e.KeyCode.ToString.ToUpper) Then
                e.SuppressKeyPress = False

                ' Press any character in the accept list to search as you type
                If Not _field.IsReadonly And txtCreditor.BackColor = Color.White Then
                    ' Chr(KeyValue) gives the key's character code, so A (65) appends "a" and D5
                    ' (53) appends "5".
                    ShowCreditorSearchwindow(txtCreditor.Text & Chr(e.KeyValue).ToString.ToLower)
                End If
            End If

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.txtCreditor_KeyDown:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub txtCreditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditor.Leave
        Try
            ' The event is raised before the text is written, so listeners see the previous column
            ' value.
            RaiseEvent onLeaveField(_field)
            SharedSession.Session.Invoices.SetColumnValue(_field.ColumnName, txtCreditor.Text)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.txtCreditor_Leave:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub txtCreditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditor.TextChanged
        Try
            RaiseEvent onValueChanged()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.txtCreditor_TextChanged:" & ex.Message, ex)
        End Try
    End Sub

    '================================================================================================
    ' cboCurrency
    '================================================================================================
    Private Sub cboCurrency_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCurrency.Leave
        Try
            ' The field is set before the event and the row after it, so listeners see the new
            ' field value but the old row value.
            _field.FieldValue = cboCurrency.Text
            RaiseEvent onLeaveField(_field)
            SharedSession.Session.Invoices.CurrentRow(_field.ColumnName) = cboCurrency.Text
            SharedSession.Session.Invoices.SetColumnValue(_field.ColumnName, cboCurrency.Text)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cboCurrency_Leave:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub cboCurrency_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCurrency.SelectedIndexChanged
        Try
            _field.FieldValue = cboCurrency.Text
            RaiseEvent onValueChanged()
            ' Picking a currency counts as both a change and a leave, and writes the column
            ' straight away without waiting for focus to move.
            RaiseEvent onLeaveField(_field)
            SharedSession.Session.Invoices.SetColumnValue(_field.ColumnName, cboCurrency.Text)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cboCurrency_SelectedIndexChanged:" & ex.Message, ex)
        End Try
    End Sub

    '================================================================================================
    '  oChk
    '================================================================================================
    Private Sub oChk_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles oChk.Leave
        Try
            RaiseEvent onLeaveField(_field)
            ' The check box state reaches the session here as well as directly in
            ' oChk_CheckedChanged.
            SharedSession.Session.Invoices.SetColumnValue(_field.ColumnName, oChk.Checked)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.oChk_Leave:" & ex.Message, ex)
        End Try
    End Sub

    '================================================================================================
    ' cboTemplate
    '================================================================================================
    Private Sub cboTemplate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTemplate.Enter
    End Sub

    Private Sub cboTemplate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTemplate.Leave
        Try
            ' An unset or empty selection is stored as Nothing; otherwise the selected template id
            ' is kept.
            If cboTemplate.SelectedId = Nothing OrElse cboTemplate.SelectedId = Guid.Empty Then
                _field.FieldValue = Nothing
            Else
                _field.FieldValue = cboTemplate.SelectedId
            End If

            ' The session is told a column changed before this control raises its own events.
            SharedSession.Session.Invoices.FireColumnValueChanged()
            RaiseEvent onValueChanged()
            RaiseEvent onLeaveField(_field)

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cboTemplate_Leave:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub cboTemplate_SelectedChanged(Item As AccountingTemplate) Handles cboTemplate.SelectedChanged
        Try
            ' A Nothing item means the selection was cleared; that is ignored, and clearing is
            ' handled in cboTemplate_Leave.
            If Item Is Nothing Then
                Return
            End If

            _field.FieldValue = Item.id
            ' The template runs for the current row's Id, which must convert to a Guid. A DBNull
            ' Id throws, which is reported and skips the SetColumnValue below.
            SharedSession.Session.Invoices.CurrentRow(_field.ColumnName) = Item.id
            ' The template chosen fills the invoice's accounting lines (008 AccountingTemplatesClass).
            SharedSession.Session.Invoices.FireOnDoTemplateExecute(CType(SharedSession.Session.Invoices.CurrentRow("Id"), Guid), Item.id)

            RaiseEvent onValueChanged()
            SharedSession.Session.Invoices.SetColumnValue(_field.ColumnName, Item.id)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cboTemplate_SelectedChanged:" & ex.Message, ex)
        End Try
    End Sub

    '================================================================================================
    ' cboFlow
    '================================================================================================
    Private Sub cboFlow_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFlow.Leave
        Try
            ' The selected id is stored as it is, including an empty Guid, unlike
            ' cboTemplate_Leave, which stores Nothing for it.
            _field.FieldValue = cboFlow.SelectedId
            SharedSession.Session.Invoices.FireColumnValueChanged()
            RaiseEvent onValueChanged()
            RaiseEvent onLeaveField(_field)

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cboFlow_Leave:" & ex.Message, ex)
        End Try
    End Sub


    Private Sub cboFlow_SelectedChanged(Item As StepflowProfile) Handles cboFlow.SelectedChanged
        Try
            If Item Is Nothing Then
                Return
            End If

            ' Only the field and the current row are updated; the session column is written later
            ' through FireColumnValueChanged in cboFlow_Leave.
            _field.FieldValue = Item.Id
            SharedSession.Session.Invoices.CurrentRow(_field.ColumnName) = Item.Id

            RaiseEvent onValueChanged()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.cboFlow_SelectedChanged:" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when Enter is pressed and when the box is left. It looks the typed value up with the
    ''' field's SQL and copies the returned columns into the current row.
    ''' </summary>
    Private Sub ExecuteSearch()
        ' If read only - skipp search. 
        If oTxt.ReadOnly Then
            Exit Sub
        Else

            ' Not changed - skipp SQL
            If oTxt.Text = _enterValue.ToString Then Exit Sub

            ' Needs a return query and non-blank text. Clearing the box runs no SQL and keeps
            ' whatever the row already holds.
            If _field.SearchReturnSQL <> "" And Not String.IsNullOrEmpty(oTxt.Text.Trim) Then

                ' Execute the search SQL and fill the other fields of the row with the returned columns

                Try
                    Dim ds As DataSet

                    ' validat if there is given a validation SQL query
                    If _field.SearchValidateSQL <> "" Then
                        ' "@value" is replaced by the trimmed text with single quotes doubled, so
                        ' "a'b" is sent as "a''b" inside the SQL literal. The first row's Result
                        ' column must be "1", otherwise the translated error is shown and nothing
                        ' is copied.
                        Dim row As DataRow = SharedSession.Session.Invoices.ExecuteSQL(_field.SearchValidateSQL.Replace("@value", oTxt.Text.Trim.Replace("'", "''"))).Tables(0).Rows(0)
                        If Not row.Item("Result").ToString = "1" Then System.Windows.Forms.MessageBox.Show(SharedSession.Session.Translate.GetText(_field.SearchErrorMessageKey), SharedSession.Session.Translate.GetText("DATA_VALIDATION"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation) : Exit Sub
                    End If

                    ds = New DataSet
                    ' Only the first row is used. An empty result throws on Rows(0) and goes to
                    ' the failure path below.
                    ds = SharedSession.Session.Invoices.ExecuteSQL(_field.SearchReturnSQL.Replace("@value", oTxt.Text.Trim.Replace("'", "''")))

                    Dim rw As DataRow = ds.Tables(0).Rows(0)

                    ' A lookup that returns a row is what marks a creditor valid, before any
                    ' columns are copied.
                    If SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_ENABLE_HIGHLIGHT") = "1" And _field.ColumnName.ToLower = "kreditorno" Then
                        _field.CreditorValid = True
                    End If

                    ' Set all mapped columns with returned values
                    For Each rc As DataColumn In ds.Tables(0).Columns

                        ' Validation of creditor field
                        If SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_ENABLE_HIGHLIGHT") = "1" And _field.ColumnName.ToLower = "kreditorno" And _
                            rc.ColumnName.ToLower = "kreditor" Then

                            SharedSession.Session.Invoices.SetCreditorIsValid(rc.ColumnName, True)

                        End If


                        '  Try to save GUID to cbo after validation
                        Dim ColumnValue As Object = SharedSession.Session.Invoices.CurrentRow(rc.ColumnName)
                        ' Every returned column is written to the row column of the same name.
                        ' CurrencyCode is skipped when empty, FlowprofileId only when it holds a
                        ' non-empty Guid, and all other columns are written as returned, DBNull
                        ' included.
                        Select Case rc.ColumnName
                            Case "CurrencyCode"
                                If Not rw(rc.ColumnName) Is Nothing Then
                                    If Not rw(rc.ColumnName) Is "" Then SharedSession.Session.Invoices.SetColumnValue(rc.ColumnName, rw(rc.ColumnName))
                                End If
                            Case "FlowprofileId"
                                If Not rw(rc.ColumnName).ToString Is Nothing Then
                                    If Not rw(rc.ColumnName).ToString Is "" Then
                                        ' Text that is not a Guid throws here and sends the whole
                                        ' search to the failure path.
                                        Dim FlowProfileId As New Guid(rw(rc.ColumnName).ToString)
                                        If Not FlowProfileId = Guid.Empty Then If Not rw(rc.ColumnName) Is Nothing Then SharedSession.Session.Invoices.SetColumnValue(rc.ColumnName, rw(rc.ColumnName))
                                    End If
                                End If
                            Case Else
                                SharedSession.Session.Invoices.SetColumnValue(rc.ColumnName, rw(rc.ColumnName))
                        End Select
                    Next
                Catch ex As Exception


                    ' Validation of creditor field
                    If SharedSession.Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_ENABLE_HIGHLIGHT") = "1" And _field.ColumnName.ToLower = "kreditorno" Then
                        ' Any failure in lookup or copying marks the creditor invalid, in both the
                        ' field and the session's "Kreditor" column, before the message is shown.
                        _field.CreditorValid = False
                        SharedSession.Session.Invoices.SetCreditorIsValid("Kreditor", False)
                    End If



                    System.Windows.Forms.MessageBox.Show(SharedSession.Session.Translate.GetText(_field.SearchErrorMessageKey), SharedSession.Session.Translate.GetText("DATA_VALIDATION"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                End Try
            End If
        End If
    End Sub

    Private Sub oCbo_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oCbo.MouseDoubleClick

    End Sub

    Private Sub oTxt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oTxt.KeyPress
        ' Searchlist window only when char or number keys are pressed.
        Dim CharAcceptList As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ-ÆØÅ01234567890;',./"

        ' Only list fields filter typed characters. Backspace, "." and Ctrl+A (character 1) edit
        ' normally. Any character in the list opens the search with that character in lower case,
        ' so "K" gives "k", and every other character is swallowed.
        If _field.ColumnType = Enumerations.enumColumnType.eList Then
            If e.KeyChar = vbBack Or e.KeyChar = "."c Or e.KeyChar = ChrW(1) Then
                e.Handled = False
            Else
                If CharAcceptList.Contains(e.KeyChar.ToString.ToUpper) Then
                    e.Handled = True
                    OpenSearchWindow(e.KeyChar.ToString.ToUpper.Replace("NUMPAD", "").ToLower)
                Else
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub ctrlField_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' Removing the handler stops the session translator from calling SetCaption on a
            ' disposed control.
            RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaption
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField.Disposed:" & ex.Message, ex)
        End Try
    End Sub

    Private Sub ctrlField_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub SplitContainer1_Panel2_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainer1.Panel2.Paint

    End Sub

    Private Sub oChk_Paint(sender As Object, e As PaintEventArgs) Handles oChk.Paint
        Dim chk As CheckBox = CType(sender, CheckBox)
        ' Read-only check boxes (AutoCheck False) are covered with a half-transparent wash (alpha
        ' 128 of 255) of the read-only colour. With a clip of 0,0,100,20 the filled rectangle is
        ' 0,3,98,13. It is based on the clip rectangle, so a partial repaint only tints the
        ' repainted part.
        If chk.AutoCheck = False Then
            Dim r As New Rectangle(0, e.ClipRectangle.Top + 3, e.ClipRectangle.Width - 2, e.ClipRectangle.Height - 7)
            Using br As Brush = New SolidBrush(Color.FromArgb(128, _ReadonlyColor))
                e.Graphics.FillRectangle(br, r)
            End Using
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Set by SetField; most handlers use it without a null check and rely on the Catch to report
    ''' the error when it is Nothing.
    ''' </summary>
    Dim _field As InvoiceField = Nothing
    ''' <summary>
    ''' The editor chosen by SetField for the column type, used for height, colour, tab order and
    ''' focus handling.
    ''' </summary>
    Dim _Control As Control = Nothing

    ''' <summary>
    ''' The read-only background, also matched in oTxt_KeyDown and used as the check box tint in
    ''' oChk_Paint.
    ''' </summary>
    Dim _ReadonlyColor As Color = Color.LightSteelBlue

End Class
