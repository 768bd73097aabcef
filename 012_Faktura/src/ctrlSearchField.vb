Imports System.IO
Imports Syveza.SharedSession
Imports Syveza.Entities
Imports Syveza.Enumerations
Imports Syveza.SharedSession.Session

''' <summary>
''' Edits and filters on a single invoice column. SetField picks one child editor by the column
''' type, makes it visible and points _Control at it. The editor's events keep _value up to date and
''' raise onValueChanged and onLeaveField. GetSearchString turns the current value, or a from/to
''' interval, into a SQL condition on the column.
''' </summary>
Public Class ctrlSearchField

    ''' <summary>
    ''' Lower and upper bounds chosen in the interval dialog. An empty string means no interval is
    ''' active, and GetSearchString tests _toValue's length to decide between BETWEEN and a
    ''' single-value condition.
    ''' </summary>
    Private _fromValue As Object = ""
    Private _toValue As Object = ""
    ''' <summary>
    ''' The current value of whichever editor is active. Its type depends on the column: String for
    ''' text, Double for money, Boolean for checkbox, Guid for flow and template, or Nothing when
    ''' cleared.
    ''' </summary>
    Private _value As Object = ""
    ''' <summary>
    ''' Text the text editor held when focus entered it, or the value last given through SetValue.
    ''' ExecuteSearch compares against it to skip unchanged input.
    ''' </summary>
    Private _enterValue As Object
    ''' <summary>
    ''' Built once by the shared constructor. It stays Nothing if loading the font file failed.
    ''' </summary>
    Private Shared ReadOnly Invisible As Font
    ''' <summary>
    ''' Kept in a shared field so the collection lives as long as the type and the font built from
    ''' its families.
    ''' </summary>
    Private Shared ReadOnly Fonts As System.Drawing.Text.PrivateFontCollection = New System.Drawing.Text.PrivateFontCollection

    ''' <summary>
    ''' Runs once per type, before the first instance. It loads Invisible.ttf from the folder of the
    ''' executing assembly and builds a font at the default control size. Any failure is reported
    ''' and not rethrown, so creating instances still works without the font.
    ''' </summary>
    Shared Sub New()
        Try
            Fonts.AddFontFile(Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location), "Invisible.ttf"))
            Invisible = New Font(Fonts.Families(0), Control.DefaultFont.Size)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.New(): " & ex.Message, ex)
        End Try
    End Sub
#Region "Private variables"
    ''' <summary>
    ''' Column description given to SetField. Most members dereference it, so SetField must run
    ''' before values are set or read.
    ''' </summary>
    Private _field As InvoiceField = Nothing
    ''' <summary>
    ''' Child editor that SetField made visible for the column type. It is Nothing until SetField
    ''' reaches a matching Case.
    ''' </summary>
    Private _Control As Control = Nothing
    Private _ReadonlyColor As Color = Color.LightSteelBlue
    Public Event onValueChanged()
    Public Event onLeaveField(ByVal Field As InvoiceField)
    ''' <summary>
    ''' Parsed amount for money columns, kept apart from txtMoney's display text because that text
    ''' is reformatted with group separators on leave.
    ''' </summary>
    Private _Money As Double = 0
    Public Event onCreditorFilter(ByVal sender As ctrlField, ByVal SearchString As String)
#End Region

#Region "Field properties"
    ''' <summary>
    ''' Returns 0 before SetField has chosen an editor.
    ''' </summary>
    Public ReadOnly Property ControlHeight As Integer
        Get
            If _Control IsNot Nothing Then
                Return _Control.Height
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Yields "ColumnName=value", for example "Amount=12", or "ColumnName= NULL" when no value is
    ''' held, which helps when listing fields while debugging.
    ''' </summary>
    Public Overrides Function ToString() As String
        If _field IsNot Nothing Then
            If _value Is Nothing Then
                Return _field.ColumnName & "= NULL"
            Else
                Return _field.ColumnName & "=" & _value.ToString
            End If
        Else
            Return MyBase.ToString()
        End If
    End Function

#End Region

#Region "Private, common functions"
    ''' <summary>
    ''' Replaces the label with the translated column text, using the field's own label as fallback
    ''' text. It is wired to the session's language-changed event by SetField.
    ''' </summary>
    Private Sub SetCaption()
        Try
            lblLabel.Text = Session.Translate.GetColumnText(_field.ColumnTranslatorProfile, _field.ColumnName, _field.Label)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.SetCaption():" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Detaches from the shared language event so the session no longer holds a reference to this
    ''' instance, and releases the template combo.
    ''' </summary>
    Public Sub DeInitialize()
        RemoveHandler Session.Translate.onLanguageChanged, AddressOf SetCaption
        cboTemplate.DeInitialize()
    End Sub
    ''' <summary>
    ''' Colours the active editor. A colour other than white also changes key handling, because
    ''' oTxt_KeyDown suppresses keys and the creditor popup is skipped unless the background is
    ''' white.
    ''' </summary>
    Public Sub SetBackgroundColor(ByVal c As Color)
        Try
            _Control.BackColor = c
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.SetBackgroundColor():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' If _value is Nothing, ToString throws; the Catch reports it and the caller gets an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property StringValue As String
        Get
            Try
                Return _value.ToString
            Catch ex As Exception
                Session.Exceptions.Report("ctrlField.StringValue():" & ex.Message, ex)
                Return String.Empty
            End Try
        End Get
    End Property
    Public WriteOnly Property Caption As String
        Set(value As String)
            lblLabel.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Configures the control for one column. It makes the matching editor visible at the top,
    ''' resets its contents and colours, and records it in _control. When interval is True, money,
    ''' numeric and date editors are narrowed to make room for the interval button. Exceptions are
    ''' reported, not rethrown.
    ''' </summary>
    Public Sub SetField(ByVal f As InvoiceField, Optional ByVal interval As Boolean = True)
        Try
            ' Removing before adding keeps repeated SetField calls from stacking several language
            ' handlers on the shared event.
            RemoveHandler Session.Translate.onLanguageChanged, AddressOf SetCaption
            AddHandler Session.Translate.onLanguageChanged, AddressOf SetCaption

            Session.Invoices.DebugMessage("ctrlField.SetField", f.ColumnName)
            _field = f
            ' The label starts as the raw field label. Translated text arrives only through
            ' SetCaption when the language changes.
            lblLabel.Text = f.Label

            ' Each Case shows one editor. Editors of other types are not hidden here.
            Select Case _field.ColumnType
                Case enumColumnType.ccText
                    oTxt.Top = 0
                    oTxt.Visible = True
                    _Control = oTxt

                    oTxt.Text = ""
                    oTxt.BackColor = Color.White
                    oTxt.ReadOnly = False
                    oTxt.ForeColor = Color.Black
                Case enumColumnType.ccTextbox
                    oTxt.Top = 0
                    oTxt.Visible = True
                    _Control = oTxt
                    btnSearch.Visible = True
                    btnSearch.Top = 1
                    oTxt.Text = ""
                    ' A read-only search-list field is locked first, but the three lines after
                    ' this block set the box back to white and editable in every case.
                    If f.SearchListName <> "" Then
                        If _field.IsReadonly Then
                            oTxt.ReadOnly = True
                            oTxt.BackColor = Color.White
                            oTxt.TabStop = False
                        End If
                    End If
                    oTxt.BackColor = Color.White
                    oTxt.ReadOnly = False
                    oTxt.ForeColor = Color.Black
                Case enumColumnType.ccCreditor
                    txtCreditor.Top = 0
                    txtCreditor.Visible = True
                    _Control = txtCreditor
                    btnCreditor.Visible = True
                    btnCreditor.Top = 1

                    txtCreditor.Text = ""
                    txtCreditor.BackColor = Color.White
                    txtCreditor.ReadOnly = False
                    txtCreditor.ForeColor = Color.Black
                Case enumColumnType.ccCombobox
                    oCbo.Top = 0
                    oCbo.Visible = True
                    _Control = oCbo
                    ' Must run before the style change, because it clears and refills the items
                    ' from the column's list view.
                    LoadComboData(f.ComboViewName)
                    oCbo.DropDownStyle = ComboBoxStyle.DropDownList
                    oCbo.Text = ""
                    oCbo.Enabled = True
                    oCbo.BackColor = Color.White
                    oCbo.ForeColor = Color.Black
                Case enumColumnType.ccMoney
                    txtMoney.Top = 0
                    txtMoney.Visible = True
                    _Control = txtMoney
                    txtMoney.Text = String.Empty
                    _Money = 0
                    txtMoney.ReadOnly = False
                    txtMoney.BackColor = Color.White
                    txtMoney.ForeColor = Color.Black
                    If interval Then
                        btnInterval.Top = 0
                        ' Ends the editor 5 pixels left of the interval button. For example, with
                        ' btnInterval.Left = 200 and txtMoney.Left = 100 the width becomes 95.
                        txtMoney.Width = btnInterval.Left - 5 - txtMoney.Left
                        btnInterval.Visible = True
                    End If
                Case enumColumnType.ccNumeric
                    cNum.Top = 0
                    cNum.Visible = True
                    _Control = cNum

                    cNum.NullText = ""
                    cNum.Nullable = True

                    cNum.Value = Nothing
                    cNum.ReadOnly = False
                    cNum.BackColor = Color.White
                    cNum.ForeColor = Color.Black
                    If interval Then
                        btnInterval.Top = 0
                        cNum.Width = btnInterval.Left - 5 - cNum.Left
                        btnInterval.Visible = True
                    End If
                Case enumColumnType.ccCheckbox
                    oChk.Top = 0
                    oChk.Visible = True
                    _Control = oChk
                    oChk.Checked = False
                    oChk.Enabled = True
                    oChk.BackColor = Color.White
                    oChk.ForeColor = Color.Black
                Case enumColumnType.ccNote
                    cNote.Top = 0
                    cNote.Visible = True
                    _Control = cNote
                    cNote.Text = ""
                    cNote.ReadOnly = False
                    cNote.BackColor = Color.White
                    cNote.ForeColor = Color.Black
                Case enumColumnType.ccDato
                    ' The configuration chooses between the date picker and a plain text box where
                    ' the date is typed and parsed on leave.
                    If Session.Configuration.DateFieldsAsText = False Then
                        cDato.Top = 0
                        cDato.Visible = True
                        _Control = cDato
                        Dim nd As DateTime = Now

                        ' Clearing both the picker and _value means GetSearchString sees no date
                        ' until the user picks one.
                        cDato.Value = Nothing
                        _value = Nothing
                        cDato.Visible = True
                        oTxt.Visible = False
                        cDato.Top = 0

                        If interval Then
                            btnInterval.Top = 0
                            cDato.Width = btnInterval.Left - 5 - cDato.Left
                            btnInterval.Visible = True
                        End If
                    Else
                        oTxt.Top = 0
                        oTxt.Visible = True
                        _Control = oTxt
                        If interval Then
                            btnInterval.Top = 0
                            oTxt.Width = btnInterval.Left - 5 - oTxt.Left
                            btnInterval.Visible = True
                        End If
                        ' A DateTime declared with Nothing holds DateTime.MinValue. The Tag
                        ' carries the parsed date that GetSearchString reads when dates are
                        ' entered as text.
                        Dim q As DateTime = Nothing
                        oTxt.Text = ""
                        _oTxt.Tag = q
                        _oTxt.ReadOnly = False
                        _oTxt.BackColor = Color.White
                    End If
                Case enumColumnType.ccExchangeRate
                    ' Rebuilds the currency list from each exchange rate's code every time the
                    ' field is set.
                    cboCurrency.Items.Clear()
                    For Each cur In Session.ExchangeRate.GetExchangeRates
                        cboCurrency.Items.Add(cur.Code)
                    Next

                    _Control = cboCurrency
                    cboCurrency.Top = 0
                    cboCurrency.Visible = True
                    cboCurrency.Text = ""

                    cboCurrency.ForeColor = Color.Black
                Case enumColumnType.ccFlow
                    cboFlow.Top = 0
                    cboFlow.Visible = True

                    _Control = cboFlow

                    cboFlow.Initialize()

                    cboFlow.ForeColor = Color.Black
                    cboFlow.ClearSelected()
                    cboFlow.Readonly = False
                    ' Flow buttons appear only when a tree item is current and its STARTFLOW
                    ' permission allows Execute.
                    If Session.Invoices.CurrentTreeItem IsNot Nothing Then
                        cboFlow.ShowButtons = CType(Session.Invoices.CurrentTreeItem.Permissions("STARTFLOW"), AccessProfile).Execute
                    Else
                        cboFlow.ShowButtons = False
                    End If
                    cboFlow.ForeColor = Color.Black
                Case enumColumnType.ccTemplate
                    cboTemplate.Top = 0
                    cboTemplate.Visible = True

                    _Control = cboTemplate

                    cboTemplate.Initialize()

                    cboTemplate.ForeColor = Color.Black
                    cboTemplate.ClearSelected()
                    cboTemplate.ReadOnly = False

                    If Session.Invoices.CurrentTreeItem IsNot Nothing Then
                        cboTemplate.ShowButtons = True
                    Else
                        cboTemplate.ShowButtons = False
                    End If
                    cboTemplate.ForeColor = Color.Black
            End Select

            ' Mandatory fields get a trailing asterisk on the label.
            If f.IsMandatory Then
                lblLabel.Text = lblLabel.Text & "*"
            End If
            ' Tab index 0 makes the active editor the first stop inside this control.
            If _Control IsNot Nothing Then
                _Control.TabStop = True
                _Control.TabIndex = 0
            End If

            ' This runs for every column type whenever interval is True, not only for the types
            ' that show the button.
            If interval Then btnInterval.Height = _Control.Height

        Catch ex As Exception
            Session.Exceptions.Report("CtrlField.SetField():" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Pushes a value into the active editor and _value by column type. When Raise is True it then
    ''' raises onLeaveField, so listeners react as if the user had left the field. A Nothing value
    ''' makes ToString throw, and the Catch reports it. Checkbox and note columns have no branch
    ''' here, so only the Raise step applies to them.
    ''' </summary>
    Public Sub SetValue(ByVal Value As Object, ByVal Raise As Boolean)
        Try
            If _field.ColumnType = enumColumnType.ccText Then
                ' Setting the text fires oTxt_TextChanged, which stores the text as a string. The
                ' next line then replaces it with the original object.
                oTxt.Text = Value.ToString
                _value = Value
                _enterValue = Value
            End If
            If _field.ColumnType = enumColumnType.ccTextbox Then
                oTxt.Text = Value.ToString
                _value = Value
                _enterValue = Value
            End If
            If _field.ColumnType = enumColumnType.ccCreditor Then
                txtCreditor.Text = Value.ToString
                _value = Value
            End If
            If _field.ColumnType = enumColumnType.ccExchangeRate Then
                ' Only the combo text is set here. _value for currencies is updated in the combo's
                ' Leave and SelectedIndexChanged handlers.
                cboCurrency.Text = Value.ToString
            End If
            If _field.ColumnType = enumColumnType.ccMoney Then
                ' Non-numeric input becomes 0. A numeric value is shown with group separators, for
                ' example 1234.5 becomes "1,234.50" in a culture that uses commas for grouping.
                If Not IsNumeric(Value.ToString) Then
                    txtMoney.Text = "0"
                    _Money = 0
                Else
                    _Money = CDbl(Value.ToString)
                    txtMoney.Text = _Money.ToString("N")
                End If
                ' Mirroring into oTxt fires oTxt_TextChanged and stores a string in _value, so the
                ' assignment below must follow to leave the Double in place.
                oTxt.Text = txtMoney.Text

                _value = _Money
            End If
            If _field.ColumnType = enumColumnType.ccNumeric Then
                If Not IsNumeric(Value.ToString) Then
                    cNum.Value = 0
                Else
                    cNum.Value = Value
                End If
                _value = cNum.Value
            End If
            If _field.ColumnType = enumColumnType.ccDato Then
                ' A value CDate cannot parse is ignored, leaving the picker and _value unchanged.
                Try
                    cDato.Value = CDate(Value.ToString)
                    _value = Value
                Catch ex As Exception
                End Try
            End If
            If _field.ColumnType = enumColumnType.ccFlow Then
                ' A disabled flow combo returns at once, which also skips raising onLeaveField.
                If Not cboFlow.Enabled Then Return
                ' Both DBNull and Guid.Empty clear the selection. Any other value must be a Guid,
                ' or the CType throws and is reported.
                If Value.Equals(DBNull.Value) Then
                    cboFlow.SetSelectedById(Guid.Empty)
                Else
                    If Value.Equals(Guid.Empty) Then
                        cboFlow.SetSelectedById(Guid.Empty)
                    Else
                        cboFlow.SetSelectedById(CType(Value, Guid))
                    End If
                End If
            End If
            If _field.ColumnType = enumColumnType.ccTemplate Then
                If Not cboTemplate.Enabled Then Return
                If Value.Equals(DBNull.Value) Then
                    cboTemplate.SetTemplateSelectedById(Guid.Empty)
                Else
                    If Value.Equals(Guid.Empty) Then
                        cboTemplate.SetTemplateSelectedById(Guid.Empty)
                    Else
                        cboTemplate.SetTemplateSelectedById(CType(Value, Guid))
                    End If
                End If
            End If
            ' Raised only after the editor and _value are both updated.
            If Raise Then RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the plain combo with the "name" column of the first table of the named list view. If
    ''' loading fails partway, the items added so far stay in the combo.
    ''' </summary>
    Private Sub LoadComboData(ByVal ViewName As String)
        Session.Invoices.DebugMessage("ctrlField.LoadComboData", ViewName)
        Try
            oCbo.Items.Clear()
            For Each r As DataRow In Session.Invoices.GetListView(ViewName).Tables(0).Rows
                oCbo.Items.Add(r("name").ToString)
            Next
        Catch ex As Exception
            Session.Exceptions.Report("LoadComboData():" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' A white background is what oTxt_KeyDown and the creditor popup check for, so entering the
    ''' control re-enables typing after SetBackgroundColor used another colour.
    ''' </summary>
    Private Sub ctrlField_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Try
            Session.Invoices.DebugMessage("ctrlField.ctrlField_Enter", "")
            _Control.BackColor = Color.White
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField_Enter():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists each direct child's name and tab index in a message box. F12 in ctrlField_KeyDown
    ''' opens it.
    ''' </summary>
    Public Sub ShowTabOrder()
        Dim ss As New System.Text.StringBuilder("")
        For Each c As Control In Controls
            ss.AppendLine(c.Name & ":" & c.TabIndex)
        Next
        MessageBox.Show(ss.ToString)
    End Sub
    Private Sub ctrlField_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.F12 Then ShowTabOrder()
            ' F6 opens the search list empty. A letter key A to Z opens it seeded with that
            ' letter, because Keys.ToString gives the letter itself, for example "Q".
            If e.KeyCode = Keys.F6 And btnSearch.Visible = True Then
                OpenSearchWindow(String.Empty)
            ElseIf btnSearch.Visible AndAlso e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z Then
                OpenSearchWindow(e.KeyCode.ToString)
            End If
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField_KeyDown():" & ex.Message, ex)
        End Try
    End Sub
    Private Sub ctrlField_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Try
            Session.Invoices.DebugMessage("ctrlField.ctrlField_Leave", "")
            lblLabel.ForeColor = Color.Black
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField_Leave():" & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Text field events"

    Private Sub oTxt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles oTxt.Enter
        ' The entry value is what ExecuteSearch compares against, so a field left unchanged runs
        ' no lookup.
        _enterValue = oTxt.Text
    End Sub
    Private Sub oTxt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles oTxt.KeyDown
        Try
            ' Early returns below leave the key marked handled. Only the path that reaches the end
            ' resets SuppressKeyPress.
            e.Handled = True
            ' A non-white background is treated as locked, so the key is swallowed before any
            ' other handling.
            If Not oTxt.BackColor = Color.White Then
                e.SuppressKeyPress = True
                Return
            End If
            If e.KeyCode = Keys.F6 And btnSearch.Visible = True Then
                OpenSearchWindow(String.Empty)
            End If
            If e.Control And e.KeyCode = Keys.Enter Then
                ExecuteSearch()
            End If
            ' Auto vendor search applies only to a column named kreditorno, case-insensitive, that
            ' is editable and white. Keys with Shift, Ctrl or Alt held are left alone.
            If _field.ColumnName.ToLower = "kreditorno" And oTxt.BackColor = Color.White And Not _field.IsReadonly Then
                If e.Shift Then Return
                If e.Control Then Return
                If e.Alt Then Return

                ' Key names are checked as substrings of this list. Keys.K gives "K", Keys.D7
                ' gives "D7", and NumPad3 becomes "3" after removing "NUMPAD", which matches
                ' inside "D3".
                Dim f As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ-ÆØÅD0D1D2D3D4D5D6D7D8D9D0"

                ' Navigation, Backspace, Delete and Tab skip the whitelist. Any other key not in
                ' the list returns early.
                If e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Back And e.KeyCode <> Keys.Delete And e.KeyCode <> Keys.Tab Then
                    If f.Contains(e.KeyCode.ToString.ToUpper.Replace("NUMPAD", "")) Then
                        e.SuppressKeyPress = False
                        ' The popup's search string is the current text plus the typed character.
                        ' Digit keys D0 to D9 become "0" to "9" by offset from Keys.D0, and
                        ' letters are lower-cased, so typing K after "12" searches for "12k".
                        If Session.Configuration.GetKeyValue("UseAutoVendorSearchPopup") = "1" Then ShowCreditorSearchwindow(oTxt.Text & If(e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9, (CInt(e.KeyCode) - CInt(Keys.D0)).ToString, e.KeyCode.ToString.ToUpper.Replace("NUMPAD", "").ToLower))
                    Else
                        Return
                    End If
                End If
            End If
            e.SuppressKeyPress = False
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.oTxt_KeyDown:" & ex.Message, ex)
        End Try
    End Sub
    Private Sub oTxt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles oTxt.Leave
        Try
            ' In text-date mode, typed text is parsed day-month-year and rewritten as a short
            ' date. If parsing fails, the text is cleared and the Tag keeps DateTime.MinValue,
            ' which GetSearchString ignores because the text is empty.
            If _field.ColumnType = enumColumnType.ccDato And Not oTxt.ReadOnly Then
                Dim d As DateTime = Nothing
                Try
                    d = Session.Invoices.ParseDate(oTxt.Text, "DMY")
                    oTxt.Text = d.ToShortDateString
                Catch ex As Exception
                    oTxt.Text = ""
                End Try
                oTxt.Tag = d
            End If

            ' The lookup runs before onLeaveField so that listeners see any values it sets.
            ExecuteSearch()
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.oTxt_Leave:" & ex.Message, ex)
        End Try
    End Sub
    Private Sub oTxt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oTxt.TextChanged
        Try
            ' Any text change, including ones made by code, updates _value to the raw string and
            ' notifies listeners.
            _value = oTxt.Text
            RaiseEvent onValueChanged()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.oTxt_TextChanged:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Combobox events"
    ''' <summary>
    ''' The plain combo only reports leaving. Its value is taken in SelectedIndexChanged.
    ''' </summary>
    Private Sub oCbo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles oCbo.Leave
        Try
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.oCbo_Leave:" & ex.Message, ex)
        End Try
    End Sub
    Private Sub oCbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oCbo.SelectedIndexChanged
        Try
            _value = oCbo.Text
            RaiseEvent onValueChanged()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.oCbo_SelectedIndexChanged:" & ex.Message, ex)
        End Try
    End Sub

    Public ReadOnly Property Field As InvoiceField
        Get
            Return _field
        End Get
    End Property
#End Region

#Region "Text money events"
    ''' <summary>
    ''' Shows the plain number for editing instead of the grouped form, for example "1234.5" rather
    ''' than "1,234.50". Zero shows as an empty box.
    ''' </summary>
    Private Sub txtMoney_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMoney.Enter
        Try
            txtMoney.Text = _Money.ToString()
            If _Money = 0 Then txtMoney.Text = ""
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.txtMoney_Enter:" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reparses the amount on leave. Empty text sets _value to Nothing so no money condition is
    ''' built, non-numeric text becomes 0, and valid text is reformatted with group separators.
    ''' onLeaveField is raised outside the Try, so it fires even after an error.
    ''' </summary>
    Private Sub txtMoney_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMoney.Leave
        Try
            If txtMoney.Text.Length > 0 Then
                If Not IsNumeric(txtMoney.Text) Then
                    txtMoney.Text = "0"
                    _Money = 0
                Else
                    _Money = CDbl(txtMoney.Text)
                    txtMoney.Text = _Money.ToString("N")
                End If
                _value = _Money
            Else
                _value = Nothing
            End If
        Catch ex As Exception
            ' After an error the value falls back to 0.
            _value = 0
            Session.Exceptions.Report("ctrlField.txtMoney_Leave:" & ex.Message, ex)
        End Try
        RaiseEvent onLeaveField(_field)
    End Sub
    ''' <summary>
    ''' Keeps _value in step while typing. Non-numeric text gives Nothing, while _Money keeps the
    ''' last valid amount.
    ''' </summary>
    Private Sub txtMoney_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMoney.TextChanged
        Try
            If txtMoney.Text.Length > 0 Then
                If Not IsNumeric(txtMoney.Text) Then
                    _value = Nothing
                Else
                    _Money = CDbl(txtMoney.Text)
                    _value = _Money
                End If
            Else
                _value = Nothing
            End If
            RaiseEvent onValueChanged()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.txtMoney_TextChanged:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Checkbox events"
    Private Sub oChk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oChk.CheckedChanged
        Try
            ' Stored as a Boolean, which GetSearchString turns into "= 1" when checked.
            _value = oChk.Checked
            RaiseEvent onValueChanged()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.oChk_CheckedChanged:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Memo events"
    Private Sub cNote_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cNote.Leave
        Try
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cNote_Leave:" & ex.Message, ex)
        End Try
    End Sub
    Private Sub cNote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cNote.TextChanged
        Try
            _value = cNote.Text
            RaiseEvent onValueChanged()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cNote_TextChanged:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Searchbox events"
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            OpenSearchWindow(String.Empty)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.btnSearch_Click:" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The handler is attached before the modal dialog opens, so a selection made inside it posts
    ''' back through SearchViewPostBack. Using disposes the dialog once it closes.
    ''' </summary>
    Private Sub OpenSearchWindow(ByVal searchText As String)
        Try
            Using sw As New frmSearchView
                AddHandler sw.onSelected, AddressOf SearchViewPostBack
                sw.Initialize(_field, searchText)
                sw.ShowDialog(Me)
            End Using
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.OpenSearchWindow:" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes each returned column into the session's search values. Entries whose value text is
    ''' empty are skipped, so those columns are not set.
    ''' </summary>
    Private Sub SearchViewPostBack(ByVal List As List(Of SearchListReturnColumn))
        Try
            For Each r In List
                If r.Value.ToString.Length > 0 Then
                    Session.Invoices.SetSearchColumnValue(r.toColumnName, r.Value)
                End If
            Next
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.SearchViewPostBack:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Dato events"
    Private Sub cDato_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cDato.Leave
        Try
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cDato_Leave:" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' A picked date restores the default font on the picker. Clearing the picker sets _value to
    ''' Nothing.
    ''' </summary>
    Private Sub cDato_ValueChanged(ByVal Sender As Object, ByVal Argument As EventArgs) Handles cDato.ValueChanged
        Try
            If cDato.Value IsNot Nothing Then
                _value = cDato.Value
                cDato.Font = Control.DefaultFont
            Else
                _value = Nothing
            End If
            RaiseEvent onValueChanged()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cDato_ValueChanged: " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Creditor events"
    Private Sub btnCreditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreditor.Click
        Try
            ShowCreditorSearchwindow("")
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.btnCreditor_Click:" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the creditor list seeded with the search string. Only an OK result with a selected
    ''' creditor is applied through SetCreditor.
    ''' </summary>
    Private Sub ShowCreditorSearchwindow(ByVal SearchString As String)
        Try
            Dim f As New BFOnline.Creditor.CreditorsForm
            f.Initialize(True, SearchString)
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim creditor = f.SelectedCreditor
                If creditor Is Nothing Then Return
                SetCreditor(creditor)
            End If
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.ShowCreditorSearchwindow:" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies creditor properties into search columns using the session's "CRED" column mappings. A
    ''' Nothing creditor or an empty id does nothing. Properties that are empty or equal to the
    ''' empty Guid's text are skipped, so they never overwrite a destination column.
    ''' </summary>
    Public Sub SetCreditor(ByVal Creditor As Syveza.BFOnline.Library.DTO.CreditorInfo)
        Try
            If Creditor Is Nothing Then Return
            If Creditor.id = Guid.Empty Then Return

            For Each m In Session.Invoices.GetColumnMappings("CRED")
                ' Convert.ToString turns a Nothing property into an empty string, so missing
                ' properties fail this length test.
                If Convert.ToString(Creditor.GetProperty(m.SourceColumn)).Length > 0 Then
                    Dim d As Object = Creditor.GetProperty(m.SourceColumn)
                    If d IsNot Nothing AndAlso d.ToString <> Guid.Empty.ToString Then
                        Session.Invoices.SetSearchColumnValue(m.DestinationColumn, d)
                    End If
                End If
            Next
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.SetCreditor2:" & ex.Message, ex)
        End Try
    End Sub
    Private Sub txtCreditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCreditor.KeyDown
        Try
            If e.Shift Then Return
            If e.Control Then Return
            If e.Alt Then Return
            ' F6 always opens the creditor list with no search text, whatever the background or
            ' read-only state.
            If e.KeyCode = Keys.F6 Then
                ShowCreditorSearchwindow("")
                Return
            End If
            ' Unlike the text box list, this one includes "*" and "%", and numpad keys are not
            ' mapped, so "NUMPAD5" does not match and returns early.
            Dim f As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ*%-ÆØÅD0D1D2D3D4D5D6D7D8D9D0"
            If f.Contains(e.KeyCode.ToString.ToUpper) Then
                e.SuppressKeyPress = False
                If Session.Configuration.GetKeyValue("UseAutoVendorSearchPopup") = "1" Then
                    ' The typed character comes from the key value. Keys.K (75) becomes "k" and
                    ' Keys.D5 (53) becomes "5", appended to the current text.
                    If Not _field.IsReadonly And txtCreditor.BackColor = Color.White Then ShowCreditorSearchwindow(txtCreditor.Text & Chr(e.KeyValue).ToString.ToLower)
                End If
            Else
                Return
            End If
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.txtCreditor_KeyDown:" & ex.Message, ex)
        End Try
    End Sub
    Private Sub txtCreditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditor.Leave
        Try
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.txtCreditor_Leave:" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only notifies. _value for creditor columns changes only through SetValue.
    ''' </summary>
    Private Sub txtCreditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditor.TextChanged
        Try
            RaiseEvent onValueChanged()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.txtCreditor_TextChanged:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Currency events"
    Private Sub cboCurrency_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCurrency.Leave
        Try
            _value = cboCurrency.Text
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cboCurrency_Leave:" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Picking a currency counts as both a change and a completed edit, so both events fire at
    ''' once.
    ''' </summary>
    Private Sub cboCurrency_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCurrency.SelectedIndexChanged
        Try
            _value = cboCurrency.Text
            RaiseEvent onValueChanged()
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cboCurrency_SelectedIndexChanged:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Checkbox events"
    Private Sub oChk_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles oChk.Leave
        Try
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.oChk_Leave:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Template events"
    Private Sub cboTemplate_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles cboTemplate.Enter

    End Sub
    ''' <summary>
    ''' An empty selection is stored as Nothing rather than Guid.Empty, so listeners see no
    ''' template.
    ''' </summary>
    Private Sub cboTemplate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTemplate.Leave
        Try
            If cboTemplate.SelectedId = Guid.Empty Then
                _value = Nothing
            Else
                _value = cboTemplate.SelectedId
            End If
            RaiseEvent onValueChanged()
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cboTemplate_Leave:" & ex.Message, ex)
        End Try
    End Sub
    Private Sub cboTemplate_SelectedChanged(ByVal Item As Syveza.Entities.AccountingTemplate) Handles cboTemplate.SelectedChanged
        Try
            ' A Nothing item leaves the previous _value in place.
            If Item Is Nothing Then Return
            _value = Item.id
            RaiseEvent onValueChanged()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cboTemplate_SelectedChanged:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Flow events"
    Private Sub cboFlow_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFlow.Leave
        Try
            ' Unlike the template combo, the selected id is stored as it is, including Guid.Empty.
            _value = cboFlow.SelectedId
            RaiseEvent onValueChanged()
            RaiseEvent onLeaveField(_field)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cboFlow_Leave:" & ex.Message, ex)
        End Try
    End Sub
    Private Sub cboFlow_SelectedChanged(ByVal Item As StepflowProfile) Handles cboFlow.SelectedChanged
        Try
            If Item Is Nothing Then Return
            _value = Item.Id
            RaiseEvent onValueChanged()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlField.cboFlow_SelectedChanged:" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Search functions"
    Private Sub ExecuteSearch()
        If oTxt.ReadOnly Then Return
        If oTxt.Text = _enterValue.ToString Then Return

        If _field.SearchReturnSQL <> "" And Not String.IsNullOrEmpty(oTxt.Text.Trim()) Then
            Try
                If _field.SearchValidateSQL <> "" Then
                    Dim validate_dr As DataRow = Session.Invoices.ExecuteSQL(_field.SearchValidateSQL.Replace("@value", oTxt.Text.Trim().Replace("'", "''"))).Tables(0).Rows(0)
                    If validate_dr("Result").ToString <> "1" Then
                        Return
                    End If
                End If

                Dim ds As New DataSet
                ds = Session.Invoices.ExecuteSQL(_field.SearchReturnSQL.Replace("@value", oTxt.Text.Trim().Replace("'", "''")))
                Dim dr As DataRow = ds.Tables(0).Rows(0)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub oCbo_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oCbo.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' Filters typed characters for Textbox columns only. Backspace, "." and Ctrl+A (character 1)
    ''' always pass. A listed character either opens the search list seeded with that lower-cased
    ''' character when UseAutoSearchPopup is "1", or is typed normally. Any other character is
    ''' swallowed.
    ''' </summary>
    Private Sub oTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles oTxt.KeyPress
        Dim f As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ*%-ÆØÅ01234567890;',./"
        If _field.ColumnType = enumColumnType.ccTextbox Then
            If e.KeyChar = vbBack Or e.KeyChar = "."c Or e.KeyChar = ChrW(1) Then
                e.Handled = False
            Else
                If f.Contains(e.KeyChar.ToString.ToUpper) Then
                    If Session.Configuration.GetKeyValue("UseAutoSearchPopup") = "1" Then
                        e.Handled = True
                        OpenSearchWindow(e.KeyChar.ToString.ToUpper.Replace("NUMPAD", "").ToLower)
                    Else
                        e.Handled = False
                    End If
                Else
                    e.Handled = True
                End If
            End If
        End If
    End Sub
#End Region

#Region "Interval search functions"
    Private _toField As InvoiceField
    Private _fromField As InvoiceField
    ''' <summary>
    ''' One tooltip instance is reused, and RemoveAll clears the previous interval text before the
    ''' new one is set.
    ''' </summary>
    Private ReadOnly _intervalToolTip As New System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Shows the interval dialog for this field. OK stores both bounds, with Nothing turned into
    ''' "", shows lblInterval with a "from - to" tooltip, and puts the lower bound in the editor
    ''' without raising onLeaveField. Any other result clears both bounds and hides the label, so
    ''' GetSearchString goes back to the single value.
    ''' </summary>
    Private Sub OpenIntervalWindow()
        Dim fi As New frmIntervalSearch
        fi.Init(_field, _field.Label, Nothing)
        Dim result As DialogResult = fi.ShowDialog(Me)

        If result = Windows.Forms.DialogResult.OK Then
            _fromValue = fi.FromValue
            _toValue = fi.ToValue
            If _fromValue Is Nothing Then _fromValue = ""
            If _toValue Is Nothing Then _toValue = ""

            Dim tt As System.Windows.Forms.ToolTip = _intervalToolTip
            tt.RemoveAll()
            tt.SetToolTip(lblInterval, _fromValue.ToString & " - " & _toValue.ToString)
            lblInterval.Top = 0
            lblInterval.Visible = True
            SetValue(_fromValue, False)
        Else
            _fromValue = ""
            _toValue = ""
            lblInterval.Visible = False
        End If
    End Sub
    Private Sub BtnInterval_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInterval.Click
        OpenIntervalWindow()
    End Sub

    ''' <summary>
    ''' Builds a SQL condition for this column from the active editor, or an empty string when
    ''' nothing is entered. Text-like types produce LIKE with "*" turned into "%" and quotes
    ''' doubled, so ab*c'd gives "Col like 'ab%c''d'". Numbers and money use en-US formatting so the
    ''' decimal separator is always a point.
    ''' </summary>
    Public Function GetSearchString() As String
        Dim _ret As String = ""
        Dim _tV As String = ""
        Dim _fV As String = ""
        ' en-US keeps numeric text culture-neutral for SQL. For example, 1.5 to 3 gives "Col
        ' BETWEEN 1.5 AND 3" even when the UI culture uses a comma.
        Dim c As Globalization.CultureInfo = Globalization.CultureInfo.CreateSpecificCulture("en-US")

        Select Case _field.ColumnType
            Case enumColumnType.ccNote
                Dim f As String = cNote.Text
                If f.Contains("'") Then f = f.Replace("'", "''")
                If f.Length > 0 Then
                    _ret = _field.ColumnName & " like '" & f.Replace("*", "%") & "'"
                Else
                    _ret = ""
                End If
            Case enumColumnType.ccText
                Dim f As String = oTxt.Text
                If f.Contains("'") Then f = f.Replace("'", "''")
                If f.Length > 0 Then
                    _ret = _field.ColumnName & " like '" & f.Replace("*", "%") & "'"
                Else
                    _ret = ""
                End If
            Case enumColumnType.ccTextbox
                Dim f As String = oTxt.Text
                If f.Contains("'") Then f = f.Replace("'", "''")
                If f.Length > 0 Then
                    _ret = _field.ColumnName & " like '" & f.Replace("*", "%") & "'"
                Else
                    _ret = ""
                End If
            Case enumColumnType.ccNumeric
                ' A non-empty upper bound selects the BETWEEN form, and both bounds are converted
                ' to Double.
                If _toValue.ToString.Length > 0 Then
                    _tV = Convert.ToDouble(_toValue).ToString(c)
                    _fV = Convert.ToDouble(_fromValue).ToString(c)
                    _ret = _field.ColumnName & " BETWEEN " & _fV & " AND " & _tV
                Else
                    If cNum.Value IsNot Nothing Then
                        If cNum.Value.ToString.Trim.Length > 0 Then
                            _ret = _field.ColumnName & " = " & Convert.ToDouble(cNum.Value).ToString(c)
                        Else
                            _ret = ""
                        End If
                    Else
                        _ret = ""
                    End If
                End If
            Case enumColumnType.ccMoney
                If _toValue.ToString.Length > 0 Then
                    _tV = Convert.ToDouble(_toValue).ToString(c)
                    _fV = Convert.ToDouble(_fromValue).ToString(c)
                    _ret = _field.ColumnName & " BETWEEN " & _fV & " AND " & _tV
                Else
                    If txtMoney.Text.Length > 0 Then
                        _ret = _field.ColumnName & " = " & _Money.ToString(c)
                    Else
                        _ret = ""
                    End If
                End If
            Case enumColumnType.ccDato
                ' Date conditions cover whole days, from 00:00:00 on the first date to 23:59:59 on
                ' the last. The dates are written month/day/year.
                If _toValue.ToString.Length > 0 Then
                    Dim at As DateTime = Convert.ToDateTime(_fromValue)
                    Dim et As DateTime = Convert.ToDateTime(_toValue)

                    _ret = String.Format("{0} >= '{1}/{2}/{3} 00:00:00' AND {0} <= '{4}/{5}/{6} 23:59:59'", _field.ColumnName, at.Month, at.Day, at.Year, et.Month, et.Day, et.Year)
                Else
                    Dim dv As Object = cDato.Value
                    ' In text-date mode the date comes from the Tag that oTxt_Leave set, and only
                    ' while the box has text, so a failed parse produces no condition.
                    If Session.Configuration.DateFieldsAsText Then dv = If(oTxt.Text.Length > 0, oTxt.Tag, Nothing)
                    Dim et As DateTime = Convert.ToDateTime(dv)

                    If dv IsNot Nothing And Convert.ToDateTime(dv).ToString.Length > 0 Then
                        _ret = String.Format("{0} >= '{1}/{2}/{3} 00:00:00' AND {0} <= '{1}/{2}/{3} 23:59:59'", _field.ColumnName, et.Month, et.Day, et.Year)
                    Else
                        _ret = ""
                    End If
                End If
            Case enumColumnType.ccExchangeRate
                If cboCurrency.Text.Length > 0 Then
                    _ret = _field.ColumnName & " like '" & cboCurrency.Text.Replace("'", "''").Replace("*", "%") & "'"
                Else
                    _ret = ""
                End If
            Case enumColumnType.ccCreditor
                Dim f As String = txtCreditor.Text
                If f.Contains("'") Then f = f.Replace("'", "''")
                If f.Length > 0 Then
                    _ret = _field.ColumnName & " like '" & f.Replace("*", "%") & "'"
                Else
                    _ret = ""
                End If
            ' In Visual Basic a Case with no body does not fall through, so combobox, template and
            ' flow columns return an empty string.
            Case enumColumnType.ccCombobox
            Case enumColumnType.ccTemplate
            Case enumColumnType.ccFlow
            Case enumColumnType.ccCheckbox
                If oChk.Checked Then
                    _ret = _field.ColumnName & " = 1"
                Else
                    _ret = ""
                End If
        End Select

        Return _ret
    End Function
#End Region

#Region "Overridden properties"
    ''' <summary>
    ''' Keeps the interval label 2 pixels left of the active editor. For example, Left 100 and label
    ''' width 16 gives a label Left of 82.
    ''' </summary>
    Private Sub ctrlSearchField_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If _Control IsNot Nothing Then lblInterval.Left = _Control.Left - lblInterval.Width - 2
    End Sub

    ''' <summary>
    ''' Setting the value goes through SetValue without raising onLeaveField.
    ''' </summary>
    Public Property Value As Object
        Get
            Return _value
        End Get
        Set(value As Object)
            SetValue(value, False)
        End Set
    End Property
#End Region

#Region "CNum Events"
    ''' <summary>
    ''' Numeric edits only update _value. No change or leave event is raised for numeric columns.
    ''' </summary>
    Private Sub CNum_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cNum.Leave
        _value = cNum.Value
    End Sub
    Private Sub cNum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cNum.ValueChanged
        _value = cNum.Value
    End Sub
#End Region

#Region "Keydown + Interval Events"
    ''' <summary>
    ''' Ctrl+P opens the interval dialog, but only while the interval button is visible. The editors
    ''' and the button repeat this check in their own KeyDown handlers, so the shortcut works
    ''' wherever focus sits.
    ''' </summary>
    Private Sub ctrlSearchField_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        If e.Control And e.KeyCode = Keys.P And btnInterval.Visible Then OpenIntervalWindow()
    End Sub
    Private Sub cNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cNum.KeyDown
        If e.Control And e.KeyCode = Keys.P And btnInterval.Visible Then OpenIntervalWindow()
    End Sub
    Private Sub cDato_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cDato.KeyDown
        If e.Control And e.KeyCode = Keys.P And btnInterval.Visible Then OpenIntervalWindow()
    End Sub
    Private Sub txtMoney_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMoney.KeyDown
        If e.Control And e.KeyCode = Keys.P And btnInterval.Visible Then OpenIntervalWindow()
    End Sub
    Private Sub btnInterval_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnInterval.KeyDown
        If e.Control And e.KeyCode = Keys.P And btnInterval.Visible Then OpenIntervalWindow()
    End Sub
#End Region
End Class
