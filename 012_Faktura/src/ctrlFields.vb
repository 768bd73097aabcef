Imports Syveza.Entities
Imports Syveza.Enumerations
Imports Syveza.SharedSession
Imports Syveza.BFOnline.Controls

Public Class ctrlFields

    ''' <summary>
    ''' Sentinel profile name. ShowFields compares it, ignoring case, with the current tree item's
    ''' view profile name, and any difference forces a full rebuild of the field controls.
    ''' Initialize, ClearCache and the error path in ShowFields put this text back so that the next
    ''' ShowFields rebuilds.
    ''' </summary>
    Private _LastProfile As String = "$NOT SET$"
    ''' <summary>
    ''' Field controls keyed by column name, in the order they were added. The key lets the refresh
    ''' branch of ShowFields fetch an existing control with _Controls(fld.ColumnName). Adding a
    ''' second control under a key already present raises an error, which the calling method catches
    ''' and reports.
    ''' </summary>
    Private _Controls As New Collection
    ''' <summary>
    ''' Set by any field's onValueChanged. ShowFields uses it to decide whether to call SaveValues
    ''' before loading another row, and clears it afterwards so that loading a row never counts as
    ''' an edit.
    ''' </summary>
    Private _ValuesChanged As Boolean = False
    ''' <summary>
    ''' The field that last raised Enter. OCR text is written into it. DeInitFields and ClearCache
    ''' reset it to Nothing.
    ''' </summary>
    Private _LastSelectedControl As ctrlField = Nothing

    ''' <summary>
    ''' Bottom edge of the last visible field plus a 40-pixel margin. It is recomputed only when the
    ''' fields are built, not when ShowFields merely refreshes them.
    ''' </summary>
    Private _FieldsHeight As Integer = 0
    ''' <summary>
    ''' Id of the row the fields were last loaded from. It is Guid.Empty after a failed ShowFields
    ''' or when no document is displayed.
    ''' </summary>
    Private _currentItemId As Guid = Guid.Empty
    ''' <summary>
    ''' During a rebuild in ShowFields, each newly created control is stored here, visible or not,
    ''' so it ends up holding the last one created.
    ''' </summary>
    Private _lastcontrol As Control = Nothing

    ''' <summary>
    ''' Calls DeInitialize on every control before the collection and the panel are emptied. The
    ''' panel is hidden first, so the half-empty layout is never drawn while a rebuild is under way.
    ''' </summary>
    Private Sub DeInitFields()
        For Each ctrl As ctrlField In _Controls
            ctrl.DeInitialize()
        Next

        _Controls.Clear()
        _LastSelectedControl = Nothing

        Me.ctPanel.Visible = False
        Me.ctPanel.Controls.Clear()
    End Sub

    ''' <summary>
    ''' Each AddHandler adds one more subscription. Calling Initialize twice without ClearCache in
    ''' between therefore runs each handler twice per event. After ClearCache, Initialize is the
    ''' only place that subscribes this control again.
    ''' </summary>
    Public Sub Initialize()
        Try
            AddHandler Session.Invoices.onApplyTypedRowChanges, AddressOf SaveValues
            AddHandler Session.Invoices.onDisplayNoDocument, AddressOf onDisplayNoDocument
            AddHandler Session.Invoices.onSetColumnValue, AddressOf SetColumnValue
            AddHandler Session.Invoices.onSetCreditorIsValid, AddressOf SetCreditorValid
            AddHandler Session.Translate.onLanguageChanged, AddressOf SetCaptions
            AddHandler Session.Invoices.onClearAllCache, AddressOf ClearCache
            AddHandler Session.Invoices.onOCRString, AddressOf onOCRText

            ' Resetting the sentinel makes the next ShowFields take the rebuild branch.
            _LastProfile = "$NOT SET$"

            DeInitFields()

            SetCaptions()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.Initialize:" & ex.Message, ex)
        End Try
    End Sub

    Public Sub SetFocus()
        FocusFirstcontrol()
    End Sub


    ''' <summary>
    ''' The live keyed collection itself, in insertion order, as used by ShowFields.
    ''' </summary>
    Public ReadOnly Property FieldControls As Collection
        Get
            Return _Controls
        End Get
    End Property

    Public Property LastControl As Control
        Get
            Return _lastcontrol
        End Get
        Set(value As Control)
            _lastcontrol = value
        End Set
    End Property


    ''' <summary>
    ''' The panel that hosts the field controls. DeInitFields empties and hides it, and ShowFields
    ''' fills it and shows it again.
    ''' </summary>
    Public ReadOnly Property FieldControlsContainer As Panel
        Get
            Return Me.ctPanel
        End Get
    End Property

    Public ReadOnly Property FieldsHeight As Integer
        Get
            Return _FieldsHeight
        End Get
    End Property

    ''' <summary>
    ''' The OCR text replaces the value of whichever field was entered last. If no field has been
    ''' entered since the last teardown, the text is dropped.
    ''' </summary>
    Private Sub onOCRText(ByVal s As String)
        If _LastSelectedControl IsNot Nothing Then _LastSelectedControl.SetValue(s, True)
    End Sub

    Private Sub SetCaptions()
        Try
            BtnSortCols.Text = Session.Translate.GetText("ORDER_COLUMNS")
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.SetCaptions():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes all seven session subscriptions, including the one that called this method. After a
    ''' cache clear, this control receives no session events until Initialize runs again. It then
    ''' resets the profile sentinel and the edit state.
    ''' </summary>
    Private Sub ClearCache()
        Try
            RemoveHandler Session.Invoices.onApplyTypedRowChanges, AddressOf SaveValues
            RemoveHandler Session.Invoices.onDisplayNoDocument, AddressOf onDisplayNoDocument
            RemoveHandler Session.Invoices.onSetColumnValue, AddressOf SetColumnValue
            RemoveHandler Session.Invoices.onSetCreditorIsValid, AddressOf SetCreditorValid
            RemoveHandler Session.Translate.onLanguageChanged, AddressOf SetCaptions
            RemoveHandler Session.Invoices.onClearAllCache, AddressOf ClearCache
            RemoveHandler Session.Invoices.onOCRString, AddressOf onOCRText

            _LastProfile = "$NOT SET$"

            DeInitFields()
            _ValuesChanged = False
            _LastSelectedControl = Nothing
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.ClearCache():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column names are matched after lowering both sides, so "Belob" and "belob" match. Every
    ''' matching control gets the value with False as the second argument. The value is then written
    ''' to the current row even when no control matched, so columns outside the view can be set too.
    ''' </summary>
    Private Sub SetColumnValue(ByVal ColumnName As String, ByVal Value As Object)
        Try
            For Each ctrl As ctrlField In _Controls
                If ctrl.Field.ColumnName.ToLower = ColumnName.ToLower Then
                    ctrl.SetValue(Value, False)
                End If
            Next

            If Session.Invoices.CurrentRow IsNot Nothing Then
                ' A DataRow column takes DBNull.Value, not Nothing, for an empty value, so Nothing
                ' is mapped to DBNull here.
                If Value Is Nothing Then
                    Session.Invoices.CurrentRow.Item(ColumnName) = System.DBNull.Value
                Else
                    Session.Invoices.CurrentRow.Item(ColumnName) = Value
                End If

            End If
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.SetColumnValue():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets only the CreditorValid flag on the matching fields' InvoiceField objects, using the
    ''' same case-insensitive name match. The data row is not touched.
    ''' </summary>
    Private Sub SetCreditorValid(ByVal ColumnName As String, ByVal Value As Boolean)
        Try
            For Each ctrl As ctrlField In _Controls
                If ctrl.Field.ColumnName.ToLower = ColumnName.ToLower Then
                    ctrl.Field.CreditorValid = Value
                End If
            Next
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.SetColumnValue():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raises both the local flag and the session-wide RowChanged flag, so either one can trigger a
    ''' save.
    ''' </summary>
    Private Sub onValuedChanged()
        Try
            _ValuesChanged = True
            Session.Invoices.RowChanged = True
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.onValuedChanged():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sender is the ctrlField raising Enter, and it is converted to that type when assigned.
    ''' </summary>
    Private Sub onFieldEnter(ByVal sender As Object, ByVal e As EventArgs)
        Try
            _LastSelectedControl = sender
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.onFieldEnter():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the fields for the given view without loading row values and without subscribing to
    ''' the fields' change, leave or enter events. Fields are stacked from Top 10 with a 2-pixel
    ''' gap. A hidden field still gets a Top but does not advance LastControl. So with a visible
    ''' field at Top 10 and Height 24, the next field sits at 36, whether or not it is shown.
    ''' </summary>
    Public Sub ShowFieldsAsSearch(ByVal ViewName As String)
        Try
            Dim SearchClientSQL As String = ""
            Dim LastControl As Control = Nothing

            DeInitFields()

            For Each fld As InvoiceField In Session.Invoices.GetInvoiceEditFields(ViewName)
                Dim InvoiceFieldControl As New ctrlField

                _Controls.Add(InvoiceFieldControl, fld.ColumnName)
                InvoiceFieldControl.SetField(fld)

                Me.ctPanel.Controls.Add(InvoiceFieldControl)

                Select Case fld.ColumnType
                    Case enumColumnType.DropDownList
                    Case enumColumnType.JournalList
                    Case enumColumnType.SearchList, enumColumnType.Search, enumColumnType.OCR
                    Case enumColumnType.Calendar
                End Select

                InvoiceFieldControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

                InvoiceFieldControl.Width = Me.ctPanel.Width - 10

                InvoiceFieldControl.BorderStyle = BorderStyle.None
                InvoiceFieldControl.Visible = True

                If LastControl Is Nothing Then
                    InvoiceFieldControl.Top = 10
                Else
                    InvoiceFieldControl.Top = LastControl.Top + LastControl.Height + 2
                End If

                If fld.ShowInFieldList Then
                    LastControl = InvoiceFieldControl
                Else
                    InvoiceFieldControl.Visible = False
                End If
            Next

            ' Error suppression is switched off once the fields are built.
            Session.Exceptions.SuppressErrors = False

            ' Records the profile, so a following ShowFields with the same profile reuses these
            ' controls instead of rebuilding them.
            _LastProfile = Session.Invoices.CurrentTreeItem.ViewProfileName

            If LastControl IsNot Nothing Then
                _FieldsHeight = LastControl.Top + LastControl.Height + 40
            End If

            Me.ctPanel.Visible = True

            ' The approver list appears only when the configuration key is exactly "1". It reads
            ' the "id" column, so a current row is needed.
            If Session.Configuration.GetKeyValue("ShowAcceptPath") = "1" Then
                Me.lblAcceptPath.Text = Session.Flow.GetApproversAsList(Session.Invoices.CurrentRow("id"))
                Me.lblAcceptPath.Visible = True
            End If
        Catch ex As Exception
            MessageBox.Show("ctrlields.ShowFields(ViewName=" & Session.Invoices.CurrentTreeItem.ViewName & ", Profile=" & _LastProfile & ")", "Vis felter", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Writes back pending edits, then either rebuilds the controls (when the profile changed) or
    ''' only refreshes the existing ones with the current row. It then updates the approver and
    ''' currency labels, clears the change flags and stores the row id. Any error resets the profile
    ''' sentinel, so the next call starts from a full rebuild.
    ''' </summary>
    Public Sub ShowFields()
        Try
            ' The READONLY permission is read once per call and applied by marking each field
            ' read-only.
            Dim ReadOnlyView As Boolean = CType(Session.AccessControl.Permissions.GetPermission("READONLY"), AccessProfile).Execute

            ' Pending edits of the previous row are saved before the controls are filled with the
            ' new row's values. Otherwise those edits would be overwritten.
            If Session.Invoices.CurrentRow IsNot Nothing And _ValuesChanged Then
                SaveValues()
                _ValuesChanged = False
                Session.Invoices.RowChanged = False
            End If

            Session.Invoices.DebugMessage("ctrlFields.ShowFields", Session.Invoices.CurrentTreeItem.ViewName)

            Dim LastControl As Control = Nothing

            ' A rebuild happens when the profile name differs (ignoring case) or is empty. Because
            ' of the sentinel, the first call after Initialize or ClearCache always rebuilds.
            If _LastProfile.ToLower <> Session.Invoices.CurrentTreeItem.ViewProfileName.ToLower Or _LastProfile = "" Then
                ' Init fields and profile ==========================================================
                DeInitFields()

                Dim flds As List(Of InvoiceField) = Session.Invoices.GetInvoiceEditFields(Session.Invoices.CurrentTreeItem.ViewName)
                ' Vaildate creditor to set highlight ===============================================
                Dim IsvalidCreditor As Boolean = True

                ' The creditor lookup runs only when highlighting is enabled with "1". Otherwise
                ' every field gets CreditorValid = True.
                If Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_ENABLE_HIGHLIGHT") = "1" Then
                    IsvalidCreditor = IsCreditorValid(flds)
                End If

                ' The lock state is read once and copied to every control created in this pass.
                Dim isDocLocked As Boolean = Session.Invoices.IsDocumentLocked

                For Each fld As InvoiceField In flds
                    Dim ctrl As ctrlField = New ctrlField

                    ' OCR fields get no control unless AllowTemplates is "1". The refresh branch
                    ' skips them with the same test, so its keyed lookup never asks for a control
                    ' that was never created.
                    If fld.ColumnType = enumColumnType.OCR AndAlso Session.Configuration.GetKeyValue("AllowTemplates") <> "1" Then
                        Continue For
                    End If

                    ' Subscriptions are made only here, when a control is created. The refresh
                    ' branch reuses the controls, so they keep these subscriptions.
                    AddHandler ctrl.onValueChanged, AddressOf onValuedChanged
                    AddHandler ctrl.onLeaveField, AddressOf onFieldLeave
                    AddHandler ctrl.Enter, AddressOf onFieldEnter

                    _Controls.Add(ctrl, fld.ColumnName)
                    ' The value and the row are set on the field before SetField, so the control
                    ' starts out with the current row's data.
                    fld.FieldValue = Session.Invoices.CurrentRow(fld.ColumnName)
                    fld.Row = Session.Invoices.CurrentRow
                    fld.CreditorValid = IsvalidCreditor
                    ctrl.SetField(fld)

                    Me.ctPanel.Controls.Add(ctrl)

                    ctrl.DocumentIsLocked = isDocLocked

                    Select Case fld.ColumnType
                        Case enumColumnType.DropDownList
                        Case enumColumnType.JournalList
                        Case enumColumnType.SearchList, enumColumnType.Search, enumColumnType.OCR
                        Case enumColumnType.Calendar
                    End Select

                    ctrl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                    ctrl.Width = Me.ctPanel.Width - 10

                    ctrl.BorderStyle = BorderStyle.None
                    ' LastControl is passed ByRef and is advanced only past fields that stay
                    ' visible, so the next field is placed below the last shown one.
                    SetFieldHeightAndPosition(LastControl, fld, ctrl)

                    If ReadOnlyView Then fld.IsReadonly = True
                    _lastcontrol = ctrl
                Next

                _LastProfile = Session.Invoices.CurrentTreeItem.ViewProfileName

                Me.ctPanel.Visible = True

                ' If no field ended up visible, _FieldsHeight keeps its previous value.
                If LastControl IsNot Nothing Then
                    _FieldsHeight = LastControl.Top + LastControl.Height + 40
                End If

                ' Plugins run only after a rebuild and receive this control, so they see the
                ' freshly created field controls.
                Session.PlugIns.RunPlugIns(Me)
            Else
                ' Refresh branch: the controls are looked up by column name. If the view now
                ' returns a column with no control, the lookup throws. The catch then resets the
                ' sentinel, so the next call rebuilds.
                Dim flds As List(Of InvoiceField) = Session.Invoices.GetInvoiceEditFields(Session.Invoices.CurrentTreeItem.ViewName)

                Dim IsvalidCreditor As Boolean = True

                If Session.Configuration.GetKeyValue("CREDITOR_VALIDATION_ENABLE_HIGHLIGHT") = "1" Then
                    IsvalidCreditor = IsCreditorValid(flds)
                End If

                Dim isDocLocked As Boolean = Session.Invoices.IsDocumentLocked

                For Each fld As InvoiceField In flds
                    If fld.ColumnType = enumColumnType.OCR AndAlso Session.Configuration.GetKeyValue("AllowTemplates") <> "1" Then
                        Continue For
                    End If

                    fld.Row = Session.Invoices.CurrentRow
                    Dim ctrl As ctrlField = _Controls(fld.ColumnName)
                    fld.FieldValue = Session.Invoices.CurrentRow(fld.ColumnName)
                    ' Position and visibility are worked out again for each row, because the
                    ' DocumentType of the row can switch the kreditor and debitor columns on or
                    ' off.
                    SetFieldHeightAndPosition(LastControl, fld, ctrl)
                    fld.CreditorValid = IsvalidCreditor
                    If ReadOnlyView Then fld.IsReadonly = True
                    ctrl.DocumentIsLocked = isDocLocked
                    ctrl.SetField(fld)
                Next

                Me.ctPanel.Visible = True
            End If

            'set the approval path for invoice/utgift as it is dependent on the approvals ideally should have been non-static
            If Session.Configuration.GetKeyValue("ShowAcceptPath") = "1" Then
                Me.lblAcceptPath.Text = Session.Flow.GetApproversAsList(Session.Invoices.CurrentRow("id"))
                Me.lblAcceptPath.Visible = True
            End If

            ' Runs for both branches, so the currency line always reflects the row just loaded.
            CalculateCurrency()
            ' Prevent fields from being marked as changed when current item is changed ==================================
            _ValuesChanged = False
            _currentItemId = Session.Invoices.CurrentRowId
            Session.Invoices.RowChanged = False
        Catch ex As Exception
            ' On failure, the stored row id is forgotten, the error is reported and a warning is
            ' shown. The sentinel is reset so the next ShowFields rebuilds everything.
            _currentItemId = Guid.Empty
            Session.Exceptions.Report("ctrlFields.ShowFields():" & ex.Message, ex)
            MessageBox.Show("ctrlields.ShowFields(ViewName=" & Session.Invoices.CurrentTreeItem.ViewName & ", Profile=" & _LastProfile & ")", "Vis felter", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            _LastProfile = "$NOT SET$"
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the control from its ControlHeight and makes it visible. With sales-order integration,
    ''' it switches the kreditor/kreditorno and debitornumber/debitor columns by DocumentType. It
    ''' then places the control below LastControl. ShowInFieldList is changed on the InvoiceField
    ''' itself, so the choice stays with that object. Only controls that remain shown become the new
    ''' LastControl.
    ''' </summary>
    Public Sub SetFieldHeightAndPosition(ByRef LastControl As Control, ByVal Field As InvoiceField, ByRef c As ctrlField)
        c.Height = c.ControlHeight
        c.Visible = True

        'Show Debitor when DocType is 6 else show Kreditor

        If Session.ApiClient.HasSalesOrderIntegration Then
            ' DocumentType is compared as text. A DBNull value gives an empty string, so a row
            ' with no type takes the non-"6" branch.
            Dim docType = Session.Invoices.CurrentRow("DocumentType").ToString()
            Dim colName = Field.ColumnName.ToLower()

            If docType = "6" Then 'if Salg
                If colName = "kreditor" OrElse colName = "kreditorno" Then
                    c.Visible = False
                    Field.ShowInFieldList = False
                ElseIf colName = "debitornumber" OrElse colName = "debitor" Then
                    c.Visible = True
                    Field.ShowInFieldList = True
                End If

            Else
                If colName = "kreditor" OrElse colName = "kreditorno" Then
                    c.Visible = True
                    Field.ShowInFieldList = True
                ElseIf colName = "debitornumber" OrElse colName = "debitor" Then
                    c.Visible = False
                    Field.ShowInFieldList = False
                End If
            End If
        End If

        ' Example: the previous shown field at Top 10 with Height 24 puts this one at Top 10 + 24
        ' + 2 = 36.
        If LastControl Is Nothing Then
            c.Top = 10
        Else
            c.Top = LastControl.Top + LastControl.Height + 2
        End If

        If Field.ShowInFieldList = True Then
            LastControl = c
        Else
            c.Visible = False
        End If
    End Sub

    Private Function IsCreditorValid(fields As List(Of InvoiceField)) As Boolean
        Dim field = fields.Where(Function(f) f.ColumnName.ToLower = "kreditorno").Select(Function(f) f).SingleOrDefault
        If field IsNot Nothing Then
            field.FieldValue = Session.Invoices.CurrentRow(field.ColumnName)

            If field.FieldValue IsNot Nothing AndAlso Not IsDBNull(field.FieldValue) AndAlso field.FieldValue.ToString <> "0" Then
                ' Single quotes in the value are doubled before substitution, so O'Brien becomes
                ' O''Brien.
                Dim dsRes As DataSet = Session.Invoices.ExecuteSQL(field.SearchReturnSQL.Replace("@value", field.FieldValue.ToString.Replace("'", "''")))
                Return dsRes.Tables(0).Rows.Count <> 0
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Copies the field's value back into the current row when the user leaves it, mapping Nothing
    ''' to DBNull. It does nothing when there is no current row.
    ''' </summary>
    Private Sub onFieldLeave(ByVal field As Syveza.Entities.InvoiceField)
        Try
            If Session.Invoices.CurrentRow IsNot Nothing Then
                If field.FieldValue Is Nothing Then
                    Session.Invoices.CurrentRow.Item(field.ColumnName) = System.DBNull.Value
                Else
                    Session.Invoices.CurrentRow.Item(field.ColumnName) = field.FieldValue
                End If
            End If
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.onFieldLeave(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a conversion line only when both belob and currencycode are non-null and the row's
    ''' currency code differs, ignoring case, from the user's currency. The amount is converted from
    ''' the row currency to the user currency and rounded to 2 decimals, giving text like "EUR 100 ~
    ''' DKK 745.5". Otherwise the label and line panel are hidden.
    ''' </summary>
    Private Sub CalculateCurrency()
        Try
            If Not Session.Invoices.CurrentRow("belob").Equals(System.DBNull.Value) And Not Session.Invoices.CurrentRow("currencycode").Equals(System.DBNull.Value) Then
                If Session.Invoices.CurrentRow("CurrencyCode").ToString.ToUpper <> Session.ExchangeRate.GetByExchangeRateByCode(Session.Users.CurrentUser.CurrencyCode).Code.ToUpper Then
                    Dim curr As ExchangeRate = Session.ExchangeRate.GetByExchangeRateByCode(Session.Invoices.CurrentRow("currencycode").ToString)
                    Dim credit As ExchangeRate = Session.ExchangeRate.GetByExchangeRateByCode(Session.Users.CurrentUser.CurrencyCode)

                    Dim amount As Double = CType(Session.Invoices.CurrentRow("belob"), Double)
                    Dim convertedAmount As Double = 0

                    convertedAmount = Math.Round(Session.ExchangeRate.Convert(curr, credit, amount), 2)

                    Me.lblMessage.Text = curr.Code & " " & amount.ToString & " ~ " & credit.Code & " " & convertedAmount.ToString
                    Me.lblMessage.Visible = True
                    Me.LinePanel.Visible = True
                Else
                    Me.lblMessage.Visible = False
                    Me.LinePanel.Visible = False
                End If
            Else
                Me.lblMessage.Visible = False
                Me.LinePanel.Visible = False
            End If
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.CalculateCurrency():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the fields and clears the approver text but keeps the controls. A later ShowFields
    ''' with the same profile therefore only refreshes them.
    ''' </summary>
    Private Sub onDisplayNoDocument()
        Try
            Me.ctPanel.Visible = False
            Me.lblAcceptPath.Text = ""
            _currentItemId = Guid.Empty
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.onDisplayNoDocument():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub SaveValues()
    End Sub

    ''' <summary>
    ''' Opens the column-order dialog for the current profile as a modal child of this control.
    ''' Using disposes the dialog once it closes.
    ''' </summary>
    Private Sub OrderColumnsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BtnSortCols.Click
        Try
            Using frm As New frmEditFieldSort
                frm.Initialize(_LastProfile)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.OrderColumnsToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The context menu is cancelled before it opens unless the ORDERCOLUMNS permission allows
    ''' Execute.
    ''' </summary>
    Private Sub CtxFields_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles CtxFields.Opening
        Try
            If Not CType(Session.AccessControl.Permissions.GetPermission("ORDERCOLUMNS"), AccessProfile).Execute Then e.Cancel = True
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.CtxFields_Opening():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub EditFieldsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Try
            SelectFirstControl()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.EditFieldsToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the fields in the order they were added and focuses the first one whose field is not
    ''' read-only. If every field is read-only, focus stays where it was.
    ''' </summary>
    Private Sub FocusFirstcontrol()
        Try
            For Each ctrl As ctrlField In _Controls
                If Not ctrl.Field.IsReadonly Then
                    ctrl.Focus()
                    ctrl.Select()
                    Exit For
                End If
            Next
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.SelectFirstControl(2):" & ex.Message, ex)
        End Try
    End Sub

    Private Sub SelectFirstControl()
    End Sub

    Private Sub EditCurrentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCurrentToolStripMenuItem.Click
        Try
            SelectFirstControl()
        Catch ex As Exception
            Session.Exceptions.Report("ctrlFields.EditCurrentToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub ctPanel_Paint(sender As Object, e As PaintEventArgs) Handles ctPanel.Paint

    End Sub

    Private Sub ctrlFields_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
    End Sub

End Class
