Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Data.SqlTypes
Imports System.Globalization
Imports System.Text
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports Syveza.Entities

''' <summary>
''' Editable accounting grid for one document. Rows are loaded from the profile's SELECT statement
''' and written back through stored procedures. Each insert, change or delete adds a history event.
''' The sum of the "Amount" column is compared with the document total to derive an accounting
''' status.
''' </summary>
Public Class ctrlCustomList_Discontinued
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised by GetTotalAmount only when the recomputed status differs from the status held before
    ''' that call, so repeated recalculations with the same outcome stay silent.
    ''' </summary>
    Public Delegate Sub onAccountingStatusChangedEventHandler(Status As ItemAccountingStatus, ItemId As Guid)
    Public Event onAccountingStatusChanged As onAccountingStatusChangedEventHandler

    ''' <summary>
    ''' Set from the "Accounting" Execute permission, or True when AllowAll is set. It lets the user
    ''' delete and edit rows owned by other users.
    ''' </summary>
    Private AccessFullControl As Boolean = False
    ''' <summary>
    ''' Last status computed by GetTotalAmount. It is reset to None on Initialize and ClearCache, so
    ''' the first calculation after a load always reports a change.
    ''' </summary>
    Private Accountingstatus As ItemAccountingStatus = ItemAccountingStatus.None
    ''' <summary>
    ''' Cell value captured on CellEnter. ValidateCell and SetMappings compare against it to skip
    ''' lookups and mappings when the user left the value unchanged.
    ''' </summary>
    Private ActualValue As Object
    Private AllowAll As Boolean = False
    ''' <summary>
    ''' Snapshot of each saved row keyed by its Id Guid. Inner keys are upper-invariant column
    ''' names. SaveRow diffs against it to build "changed" history text, and a row missing from it
    ''' is logged as added.
    ''' </summary>
    Private ReadOnly Cache As New Dictionary(Of Guid, Dictionary(Of String, Object))
    ''' <summary>
    ''' While True, validation and deletion handlers return early. It is raised around bulk loads
    ''' and programmatic clearing so these writes are not treated as user edits.
    ''' </summary>
    Private IgnoreEvents As Boolean = False
    Private ReadOnly MandatoryFields As New List(Of String)
    Private Profile As ListProfile
    Private Regarding As Guid
    Private Source As BindingSource
    Private Table As DataTable
    ''' <summary>
    ''' Document total the accounted rows must add up to. It comes from Initialize and is replaced
    ''' through AmountChanged.
    ''' </summary>
    Private TotalAmount As Double = 0
    ''' <summary>
    ''' Guards against attaching the session event handlers more than once. ClearCache resets it, so
    ''' the next Initialize wires them again.
    ''' </summary>
    Private WireEvents As Boolean = False
    ''' <summary>
    ''' Filled from the API client in Initialize. When True, ValidateCell skips the
    ''' selective-accounting item list and uses the column's ValidateSQL instead.
    ''' </summary>
    Private noUseSelectivAccounting As Boolean = False

    Private Sub btnDropList_Click(Sender As Object, Argument As EventArgs) Handles btnDropList.Click
        ShowSearchPopUp()
    End Sub

    ''' <summary>
    ''' Records the entered cell's value for later change detection. It also repositions the lookup
    ''' button and wipes any cells still marked as invalid.
    ''' </summary>
    Private Sub dg_CellEnter(Sender As Object, Argument As DataGridViewCellEventArgs) Handles dg.CellEnter
        Try
            ActualValue = dg.Rows(Argument.RowIndex).Cells(Argument.ColumnIndex).Value

            SetDropListLocation()
            DeleteValueInErrorCells()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report(ex.Message, ex)
        End Try
    End Sub

    Private Sub dg_CellLeave(Sender As Object, Argument As DataGridViewCellEventArgs) Handles dg.CellLeave
        btnDropList.Visible = False
    End Sub

    ''' <summary>
    ''' Runs after CellValidating has rewritten the text. A salmon background marks a value
    ''' ValidateCell rejected, and the totals are refreshed because the edited cell may be an
    ''' amount.
    ''' </summary>
    Private Sub dg_CellValidated(Sender As Object, Argument As DataGridViewCellEventArgs) Handles dg.CellValidated
        Try
            If dg.Rows(Argument.RowIndex).Cells(Argument.ColumnIndex).ReadOnly Then Exit Sub

            dg.Rows(Argument.RowIndex).Cells(Argument.ColumnIndex).Style.BackColor = If(ValidateCell(Argument.RowIndex, Argument.ColumnIndex), Color.White, Color.DarkSalmon)
            GetTotalAmount()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report(ex.Message, ex)
        End Try

        ' Mapping failures are swallowed on purpose here. ValidateCell already applies mappings on
        ' its own paths, and this second call only acts when the value differs from ActualValue.
        Try
            SetMappings(DirectCast(dg.Columns(Argument.ColumnIndex).Tag, ListColumn), Argument.RowIndex, False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the editing control's text before it is committed. A value of the form "=expr" is
    ''' replaced by its computed result, a bare "=" becomes empty, and anything else is trimmed. For
    ''' example, typing "=2+3*4" stores "14".
    ''' </summary>
    Private Sub dg_CellValidating(Sender As Object, Argument As DataGridViewCellValidatingEventArgs) Handles dg.CellValidating
        Try
            If dg.Rows(Argument.RowIndex).Cells(Argument.ColumnIndex).ReadOnly OrElse dg.CurrentRow Is Nothing Then
                Exit Sub
            End If

            If IgnoreEvents = True Then Exit Sub

            If Argument.FormattedValue.ToString.Trim.Length < 1 AndAlso Not dg.Rows(Argument.RowIndex).Cells(Argument.ColumnIndex).ReadOnly Then
                dg.Rows(Argument.RowIndex).Cells(Argument.ColumnIndex).Style.BackColor = Color.White
            Else
                Dim C As Control = dg.EditingControl

                If C IsNot Nothing Then
                    ' The pattern requires at least one non-"=" character after the leading "=",
                    ' so "==5" is not treated as a formula. If Calculate throws, the typed text is
                    ' left unchanged.
                    If Regex.IsMatch(Argument.FormattedValue, "^=[^=]+$") Then
                        Try
                            C.Text = Calculate(Argument.FormattedValue.ToString.Substring(1)).Trim
                        Catch
                        End Try
                    Else
                        If Argument.FormattedValue = "=" Then
                            C.Text = ""
                        Else
                            C.Text = Argument.FormattedValue.ToString.Trim
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.dg_CellValidating(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' In accounting mode "1", users cannot add rows through the grid's new-row line (see
    ''' SecurityContextChanged). Clicking an empty grid creates the first row instead.
    ''' </summary>
    Private Sub dg_Click(Sender As Object, Argument As EventArgs) Handles dg.Click
        Try
            If SharedSession.Session.Configuration.GetKeyValue("AccountingMode") = "1" AndAlso dg.RowCount < 1 Then InsertRow()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.dg_Click(): " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dg_DataBindingComplete(Sender As Object, Argument As DataGridViewBindingCompleteEventArgs) Handles dg.DataBindingComplete
        Try
            GetTotalAmount()
            SetRowOptions()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.dg_DatabindingComplete(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling suppresses the grid's default data-error dialog for values the bound table cannot
    ''' accept.
    ''' </summary>
    Private Sub dg_DataError(Sender As Object, Argument As DataGridViewDataErrorEventArgs) Handles dg.DataError
        Try
            Argument.Cancel = True
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.dg_DataError(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Pre-fills the grid's new row from each column's DefaultValue template, resolved by
    ''' GetDefaultValue. Every column's Tag must hold its ListColumn, which SetColumnHeaders
    ''' assigns.
    ''' </summary>
    Private Sub dg_DefaultValuesNeeded(Sender As Object, Argument As DataGridViewRowEventArgs) Handles dg.DefaultValuesNeeded
        For Each Column As DataGridViewColumn In dg.Columns
            Dim C As ListColumn = Column.Tag
            If C.DefaultValue <> "" Then Argument.Row.Cells(C.ColumnName).Value = GetDefaultValue(C)
        Next
    End Sub

    Private Sub dg_GotFocus(Sender As Object, Argument As EventArgs) Handles dg.GotFocus
        Try
            If SharedSession.Session.Configuration.GetKeyValue("AccountingMode") = "1" AndAlso dg.RowCount < 1 Then InsertRow()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.dg_GotFocus(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Alt+F8 copies every empty cell of the current row from the row above. Shift+F8 copies only
    ''' the current column. In accounting mode "1", pressing Down on the last row appends a new row.
    ''' </summary>
    Private Sub dg_KeyDown(Sender As Object, Argument As KeyEventArgs) Handles dg.KeyDown
        Try
            Select Case Argument.KeyCode
                Case Keys.F8
                    If Argument.Alt = True AndAlso Not Argument.Shift Then
                        CopyLastLine(True)
                        Argument.SuppressKeyPress = True
                    End If

                    If Not Argument.Alt AndAlso Argument.Shift Then
                        CopyLastLine(False)
                        Argument.SuppressKeyPress = True
                    End If

                Case Keys.Down
                    If SharedSession.Session.Configuration.GetKeyValue("AccountingMode") = "1" Then
                        Dim CurrentRow As DataGridViewRow = dg.CurrentRow
                        If CurrentRow IsNot Nothing AndAlso CurrentRow.Index = dg.RowCount - 1 Then InsertRow()
                    End If

            End Select
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.dg_KeyDown(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the grid saves the row the user was on, so edits are persisted without moving to
    ''' another row.
    ''' </summary>
    Private Sub dg_Leave(Sender As Object, Argument As EventArgs) Handles dg.Leave
        DocumentSaved()
    End Sub

    ''' <summary>
    ''' F2 opens the editor and may prepend "=" so the user can type a formula at once. Prepending
    ''' is the default for right-aligned (decimal) columns or when
    ''' AccountingAlwaysPrependEqualsSignOnF2 is "1". Holding Alt, Ctrl or Shift inverts that
    ''' default.
    ''' </summary>
    Private Sub dg_PreviewKeyDown(Sender As Object, Argument As PreviewKeyDownEventArgs) Handles dg.PreviewKeyDown
        Try
            Select Case Argument.KeyCode
                Case Keys.F2
                    If dg.CurrentCell IsNot Nothing AndAlso Not dg.CurrentCell.ReadOnly Then
                        dg.BeginEdit(False)

                        Dim DoPrepend As Boolean = (dg.CurrentCell.OwningColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight) OrElse
                            SharedSession.Session.Configuration.GetKeyValue("AccountingAlwaysPrependEqualsSignOnF2") = "1"

                        If Not (Not Argument.Alt AndAlso Not Argument.Control) OrElse Argument.Shift Then DoPrepend = Not DoPrepend

                        If DoPrepend Then
                            With DirectCast(dg.EditingControl, DataGridViewTextBoxEditingControl)
                                .Text = "=" & .Text
                                .SelectionStart = .Text.Length
                                .SelectionLength = 0
                            End With
                        End If
                    End If

                ' In accounting mode "1", Tab or Enter on the last visible, non-read-only column
                ' of the last row appends a fresh row, so keyboard entry flows into the next line.
                Case Keys.Tab, Keys.Enter
                    If SharedSession.Session.Configuration.GetKeyValue("AccountingMode") = "1" Then
                        Dim CurrentCell As DataGridViewCell = dg.CurrentCell
                        If CurrentCell IsNot Nothing Then
                            If CurrentCell.RowIndex = dg.RowCount - 1 AndAlso CurrentCell.ColumnIndex = dg.Columns.GetLastColumn(DataGridViewElementStates.Visible, DataGridViewElementStates.ReadOnly).Index Then
                                InsertRow()
                            End If
                        End If
                    End If

            End Select
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.dg_PreviewKeyDown(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gatekeeper for leaving a row. ValidateRow returning Nothing (an internal error) neither
    ''' saves nor blocks. True saves the row. False blocks leaving the row, except for the grid's
    ''' uncommitted new row.
    ''' </summary>
    Private Sub dg_RowValidating(Sender As Object, Argument As DataGridViewCellCancelEventArgs) Handles dg.RowValidating
        Try
            If IgnoreEvents OrElse dg.ReadOnly Then Exit Sub

            Dim Row As DataGridViewRow = dg.Rows(Argument.RowIndex)
            If Row Is Nothing Then Exit Sub

            Dim Validated As Boolean? = ValidateRow(Argument.RowIndex)
            If Validated.HasValue Then
                If Validated Then
                    SaveRow(Row)
                Else
                    If dg.NewRowIndex <> Argument.RowIndex Then
                        ' The header shown is the current cell's column. ValidateRow moves the
                        ' current cell onto each failing column, so the message names the last
                        ' column that failed.
                        MessageBox.Show(String.Format(CultureInfo.CurrentCulture, SharedSession.Session.Translate.GetText("MANDATORY_FIELD_EMPTY"), dg.CurrentCell.OwningColumn.HeaderText), SharedSession.Session.Configuration.SystemName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Argument.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.dg_LeaveRow(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A row may be deleted only by the user whose login matches its OwnerName, or by someone with
    ''' full control. Otherwise the grid keeps the row.
    ''' </summary>
    Private Sub dg_UserDeletingRow(Sender As Object, Argument As DataGridViewRowCancelEventArgs) Handles dg.UserDeletingRow
        Try
            If Not Argument.Row.Cells("OwnerName").Value.Equals(SharedSession.Session.Users.CurrentUser.UserLogin) AndAlso AccessFullControl = False Then
                Argument.Cancel = True
            Else
                DeleteRow(Argument.Row)
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.dg_UserDeletetingRow(): " & ex.Message, ex)
        End Try
    End Sub

    Private Sub SearchPopToolStripMenuItem_Click(Sender As Object, Argument As EventArgs) Handles SearchPopToolStripMenuItem.Click
        ShowSearchPopUp()
    End Sub

    ''' <summary>
    ''' Places the lookup button flush with the right edge of the current cell, and only for columns
    ''' that define both a lookup SQL and a return column. It reruns on scroll and column resize
    ''' because the cell rectangle moves.
    ''' </summary>
    Private Sub SetDropListLocation() Handles dg.ColumnWidthChanged, dg.Scroll
        If dg.CurrentCell Is Nothing Then Exit Sub

        Dim Column As ListColumn = DirectCast(dg.Columns(dg.CurrentCell.ColumnIndex).Tag, ListColumn)
        If Column IsNot Nothing AndAlso Column.LookupListSQL <> "" AndAlso Column.LookupListReturnColumnName <> "" Then
            With dg.CurrentCell
                btnDropList.Top = dg.Top + dg.GetCellDisplayRectangle(.ColumnIndex, .RowIndex, False).Top
                btnDropList.Left = dg.Left + dg.GetCellDisplayRectangle(.ColumnIndex, .RowIndex, False).Right - btnDropList.Width
            End With

            btnDropList.Visible = dg.CurrentRow IsNot Nothing AndAlso Not dg.CurrentRow.ReadOnly
        End If
    End Sub

    ''' <summary>
    ''' Stores width, visibility and display order per tree item under "Accounting_" plus the column
    ''' name. Names starting with "_" are skipped. SetColumnHeaders strips the prefix again when
    ''' reapplying the stored settings.
    ''' </summary>
    Private Sub ToolStripMenuItem_SaveColumnWidth_Click(Sender As Object, Argument As EventArgs) Handles ToolStripMenuItem_SaveColumnWidth.Click
        Try
            Dim Item = SharedSession.Session.Invoices.CurrentTreeItem

            If Item IsNot Nothing Then
                For Each Column As DataGridViewColumn In dg.Columns
                    If Not Column.Name.StartsWith("_") Then
                        SharedSession.Session.EditColumnProperties.SetProperty(Item.Id, "Accounting_" & Column.Name, Column.Width, Column.Visible, Column.DisplayIndex)
                    End If
                Next

                SharedSession.Session.EditColumnProperties.SaveToDisk()
            End If

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("CtrlList.ToolStripMenuItem_SaveColumnWidth_Click(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handler for the session's amount-changed event. It replaces the document total and
    ''' recomputes status and labels against it.
    ''' </summary>
    Private Sub AmountChanged(Value As Double)
        TotalAmount = Value
        GetTotalAmount()
    End Sub

    ''' <summary>
    ''' Evaluates an arithmetic expression by repeated text substitution. The innermost
    ''' parenthesised group is solved first. Then one operator at a time is reduced, in the order ^,
    ''' /, *, \, %, -, +, replacing the leftmost match and restarting. Numbers follow the current
    ''' culture's sign, group and decimal separators. The text that remains when nothing matches is
    ''' returned.
    ''' </summary>
    Private Shared Function Calculate(Expression As String) As String
        Dim Pattern As String
        With CultureInfo.CurrentCulture.NumberFormat
            Pattern = String.Format(CultureInfo.InvariantCulture, "{0}?(?:[0-9]+{1})*[0-9]+(?:{2}[0-9]+)?", Regex.Escape(.NegativeSign), Regex.Escape(.NumberGroupSeparator), Regex.Escape(.NumberDecimalSeparator))
        End With
        ' The doubled braces survive this format as a literal {0}. Each operator search later
        ' fills that slot with the escaped operator symbol, giving patterns such as First, "*",
        ' Second.
        Dim OpPattern As String = String.Format(CultureInfo.InvariantCulture, "(?<First>{0}){{0}}(?<Second>{1})", Pattern, Pattern)

        While True
            ' Matches a parenthesised group with no nested parentheses. For example, in "2*(3+4)"
            ' the group "3+4" evaluates to "7", giving "2*7" and then "14". A group whose content
            ' does not change is left in place and the operator passes run instead.
            Dim L As Match = Regex.Match(Expression, "\((?<Expression>[^()]+)\)")
            If L.Success Then
                Dim OldValue As Capture = L.Captures(0)
                Dim CalculatedExpression As String = L.Groups("Expression").Captures(0).Value
                Dim Value As String = Calculate(CalculatedExpression)
                If Value <> CalculatedExpression Then
                    Expression = Expression.Substring(0, OldValue.Index) & Value & Expression.Substring(OldValue.Index + OldValue.Length)
                    Continue While
                End If
            End If

            Dim O As Match = Regex.Match(Expression, String.Format(CultureInfo.InvariantCulture, OpPattern, Regex.Escape("^")))
            If O.Success Then
                Dim M As Capture = O.Captures(0)
                ' Exponentiation goes through Double because Math.Pow has no Decimal overload. The
                ' other operators stay in Decimal, and results are written back with
                ' current-culture formatting so the number pattern can match them again.
                Expression = Expression.Substring(0, M.Index) & Math.Pow(CType(CDec(O.Groups("First").Captures(0).Value), Double), CType(CDec(O.Groups("Second").Captures(0).Value), Double)) & Expression.Substring(M.Index + M.Length)
                Continue While
            End If

            O = Regex.Match(Expression, String.Format(CultureInfo.InvariantCulture, OpPattern, Regex.Escape("/")))
            If O.Success Then
                Dim M As Capture = O.Captures(0)
                Expression = Expression.Substring(0, M.Index) & (CDec(O.Groups("First").Captures(0).Value) / CDec(O.Groups("Second").Captures(0).Value)) & Expression.Substring(M.Index + M.Length)
                Continue While
            End If

            O = Regex.Match(Expression, String.Format(CultureInfo.InvariantCulture, OpPattern, Regex.Escape("*")))
            If O.Success Then
                Dim M As Capture = O.Captures(0)
                Expression = Expression.Substring(0, M.Index) & (CDec(O.Groups("First").Captures(0).Value) * CDec(O.Groups("Second").Captures(0).Value)) & Expression.Substring(M.Index + M.Length)
                Continue While
            End If

            O = Regex.Match(Expression, String.Format(CultureInfo.InvariantCulture, OpPattern, Regex.Escape("\")))
            If O.Success Then
                Dim M As Capture = O.Captures(0)
                ' Integer division rounds both operands to Int64 first. For example, "7.6\2"
                ' becomes 8\2 = 4.
                Expression = Expression.Substring(0, M.Index) & (Convert.ToInt64(CDec(O.Groups("First").Captures(0).Value)) \ Convert.ToInt64(CDec(O.Groups("Second").Captures(0).Value))) & Expression.Substring(M.Index + M.Length)
                Continue While
            End If

            O = Regex.Match(Expression, String.Format(CultureInfo.InvariantCulture, OpPattern, Regex.Escape("%")))
            If O.Success Then
                Dim M As Capture = O.Captures(0)
                Expression = Expression.Substring(0, M.Index) & (CDec(O.Groups("First").Captures(0).Value) Mod CDec(O.Groups("Second").Captures(0).Value)) & Expression.Substring(M.Index + M.Length)
                Continue While
            End If

            O = Regex.Match(Expression, String.Format(CultureInfo.InvariantCulture, OpPattern, Regex.Escape("-")))
            If O.Success Then
                Dim M As Capture = O.Captures(0)
                Expression = Expression.Substring(0, M.Index) & (CDec(O.Groups("First").Captures(0).Value) - CDec(O.Groups("Second").Captures(0).Value)) & Expression.Substring(M.Index + M.Length)
                Continue While
            End If

            O = Regex.Match(Expression, String.Format(CultureInfo.InvariantCulture, OpPattern, Regex.Escape("+")))
            If O.Success Then
                Dim M As Capture = O.Captures(0)
                Expression = Expression.Substring(0, M.Index) & (CDec(O.Groups("First").Captures(0).Value) + CDec(O.Groups("Second").Captures(0).Value)) & Expression.Substring(M.Index + M.Length)
                Continue While
            End If

            Return Expression
        End While
    End Function

    ''' <summary>
    ''' Resets the control to its uninitialised state and detaches every session handler that
    ''' Initialize attached. After this, a later Initialize wires events and re-evaluates AllowAll
    ''' from scratch.
    ''' </summary>
    Private Sub ClearCache()
        IgnoreEvents = False
        ClearData()
        Profile = Nothing
        Regarding = Nothing
        AccessFullControl = False
        Accountingstatus = ItemAccountingStatus.None
        AllowAll = False

        ' Disconnect event handlers 
        RemoveHandler SharedSession.Session.Invoices.onDisplayNoDocument, AddressOf ClearData
        RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetColumnHeaders
        RemoveHandler SharedSession.Session.Invoices.onAfterSave, AddressOf onSave
        RemoveHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
        RemoveHandler SharedSession.Session.Accounting.onReloadAccounting, AddressOf ReloadAccounting
        RemoveHandler SharedSession.Session.Accounting.onSaveAccounting, AddressOf SaveAllRows
        RemoveHandler SharedSession.Session.AccessControl.onSecurityContextChanged, AddressOf SecurityContextChanged
        RemoveHandler SharedSession.Session.Accounting.onAmountChanged, AddressOf AmountChanged
        RemoveHandler SharedSession.Session.Invoices.onBeforeRowSaved, AddressOf DocumentSaved
        WireEvents = False
    End Sub

    ''' <summary>
    ''' Unbinds the grid and blanks the total labels without touching the profile, the document Id
    ''' or the event wiring. It is used both when no document is displayed and by ClearCache.
    ''' </summary>
    Private Sub ClearData()
        If Source IsNot Nothing Then Source.DataSource = Nothing
        dg.DataSource = Nothing
        lblAcctotal.Text = ""
        lblDocTotal.Text = ""
        lblResult.Text = ""
        btnIcon.Visible = False
    End Sub

    ''' <summary>
    ''' Fills empty cells of the current row from the previous row. With All False, only the current
    ''' column is filled. The first row has nothing above it and is left alone. The row is saved
    ''' afterwards and the cursor returns to the original cell.
    ''' </summary>
    Private Sub CopyLastLine(All As Boolean)
        Try
            Dim CurrentRowIndex As Integer = dg.CurrentCell.RowIndex
            Dim CurrentCellIndex As Integer = dg.CurrentCell.ColumnIndex
            If CurrentRowIndex < 1 Then Exit Sub

            For I As Integer = 0 To dg.Columns.Count - 1
                If dg.CurrentRow.Cells(I).Value.ToString.Length < 1 AndAlso (All OrElse CurrentCellIndex = I) Then
                    dg.BeginEdit(False) 'in der Spalte editieren
                    dg.CurrentRow.Cells(I).Value = dg.Rows(CurrentRowIndex - 1).Cells(I).Value 'Spaltenwert in Textbox übertragen
                    dg.EndEdit() 'Edit-Modus beenden
                End If
            Next
            SaveRow(dg.CurrentRow)
            dg.ClearSelection()
            dg.CurrentCell = dg.Rows(CurrentRowIndex).Cells(CurrentCellIndex)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Calls the profile's delete procedure, filling each parameter from the row cell named by
    ''' ProcParameter.ColumnName. The history text, which lists every visible editable non-empty
    ''' value, is built before the delete runs. Nothing is logged when no such value exists.
    ''' </summary>
    Private Sub DeleteRow(Row As DataGridViewRow)
        Try
            If IgnoreEvents OrElse Row.IsNewRow Then Exit Sub
            dg.EndEdit()

            Dim Parameters As New List(Of SqlParameter)

            For Each P As ProcParameter In SharedSession.Session.Invoices.GetProcParameters(Profile.DeleteProc)
                Dim Param As New SqlParameter
                Param.DbType = P.DataType
                Param.ParameterName = P.ParameterName
                Param.Value = Row.Cells(P.ColumnName).Value
                Parameters.Add(Param)
            Next

            Dim B As New StringBuilder

            For Each Cell As DataGridViewCell In Row.Cells
                If Cell.OwningColumn.Visible AndAlso Not Cell.OwningColumn.ReadOnly AndAlso Cell.Value.ToString.Length > 0 Then
                    If B.Length > 0 Then B.Append(", " & vbCrLf)
                    B.AppendFormat(CultureInfo.CurrentCulture, "{0}: ""{1}""", Cell.OwningColumn.HeaderText, Cell.Value)
                End If
            Next

            SharedSession.Session.Invoices.ExecuteSp(Profile.DeleteProc, Parameters.ToArray)

            If B.Length > 0 Then
                B.Append(".")
                SharedSession.Session.Flow.AddHistoryEvent(Regarding, HistoryEvent.Deleted, B.ToString)
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.DeleteRow(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks every cell still marked with the salmon error colour. This ensures a rejected value
    ''' is never saved. IgnoreEvents is held True so these writes do not trigger validation.
    ''' </summary>
    Private Sub DeleteValueInErrorCells()
        IgnoreEvents = True

        For Each row As DataGridViewRow In dg.Rows
            For Each col As DataGridViewColumn In dg.Columns
                If row.Cells(col.Name).Style.BackColor = Color.DarkSalmon Then
                    row.Cells(col.Name).Value = String.Empty
                    row.Cells(col.Name).Style.BackColor = Color.White
                End If
            Next
        Next

        IgnoreEvents = False
    End Sub

    Private Sub DocumentSaved()
        If dg.CurrentRow IsNot Nothing Then SaveRow(dg.CurrentRow)
    End Sub

    ''' <summary>
    ''' Focuses the grid and moves to the first cell that is not read-only, scanning row by row. If
    ''' every cell is read-only, the current cell is left unchanged.
    ''' </summary>
    Public Sub FocusFirstCell()
        dg.ClearSelection()
        dg.Focus()

        For Each row As DataGridViewRow In dg.Rows
            For Each cell As DataGridViewCell In row.Cells
                If Not cell.ReadOnly Then
                    dg.CurrentCell = cell
                    Exit Sub
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Expands placeholders in a column's default template: $Field:Name$ (value from the current
    ''' document row), $NewId$, $Now$ (today's short date), $ObjectId$, $RestAmount$ and $User$.
    ''' Matching ignores case. For example, a document amount of 100 with 60 already accounted gives
    ''' a $RestAmount$ of "40".
    ''' </summary>
    Private Function GetDefaultValue(Column As ListColumn) As String
        Try
            Dim DefaultValue As String = Column.DefaultValue

            If DefaultValue.Contains("$") Then
                DefaultValue = Regex.Replace(DefaultValue, "\$Field:(?<Name>[^:$]+)\$", Function(Match As Match) As String
                                                                                            ' Only string values of the document field are used.
                                                                                            ' TryCast turns non-string values, such as numbers
                                                                                            ' or DBNull, into an empty string.
                                                                                            Return If(TryCast(SharedSession.Session.Invoices.CurrentRow(Match.Groups("Name").Value), String), "")
                                                                                        End Function, RegexOptions.IgnoreCase)
                DefaultValue = Regex.Replace(DefaultValue, "\$NewId\$", Function(Match As Match) As String
                                                                            Return Guid.NewGuid.ToString
                                                                        End Function, RegexOptions.IgnoreCase)
                DefaultValue = Regex.Replace(DefaultValue, "\$Now\$", Today.ToShortDateString, RegexOptions.IgnoreCase)
                DefaultValue = Regex.Replace(DefaultValue, "\$ObjectId\$", Regarding.ToString, RegexOptions.IgnoreCase)
                ' GetTotalAmount is called for its sum, but it also refreshes the labels and may
                ' raise onAccountingStatusChanged.
                DefaultValue = Regex.Replace(DefaultValue, "\$RestAmount\$", (GetDocumentAmount() - GetTotalAmount).ToString, RegexOptions.IgnoreCase)
                DefaultValue = Regex.Replace(DefaultValue, "\$User\$", SharedSession.Session.Users.CurrentUser.UserLogin, RegexOptions.IgnoreCase)
            End If

            Return DefaultValue
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.GetDefaultValue(): " & ex.Message, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the document total from the current document row, using the field named by the
    ''' AmountField configuration key. DBNull, unparsable text or any error yields Nothing, which
    ''' for a Double is 0.
    ''' </summary>
    Private Function GetDocumentAmount() As Double
        Try
            Dim AmountObject As Object = SharedSession.Session.Invoices.CurrentRow(SharedSession.Session.Configuration.GetKeyValue("AmountField"))

            If Not TypeOf (AmountObject) Is DBNull Then
                Dim d As Double

                If Double.TryParse(CStr(AmountObject), d) Then Return d
            End If
        Catch
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Sums the "Amount" column and compares it with the document total, both rounded to two
    ''' decimals. For example, with a total of 100 and rows of 70 and 50, D is 120: status becomes
    ''' TooMuch, image 0 is shown and lblResult reads -20.00. Rows of 30 and 50 give TooLittle and
    ''' 20.00. Equal values hide lblResult. Returns the rounded sum, or 0 when unbound or on error.
    ''' </summary>
    Private Function GetTotalAmount() As Double
        Try
            Dim P As ItemAccountingStatus = Accountingstatus
            Dim A As Double = Math.Round(TotalAmount, 2)
            Dim D As Double = 0

            If dg.DataSource Is Nothing Then Return 0

            For Each Row As DataGridViewRow In dg.Rows
                If Row.Cells("Amount").Value IsNot Nothing AndAlso Not Row.Cells("Amount").Value.Equals(DBNull.Value) Then
                    D += CDbl(Row.Cells("Amount").Value)
                End If
            Next
            D = Math.Round(D, 2)

            Select Case D
                Case Is > A
                    btnIcon.Image = lstImg.Images(0)
                    lblResult.Visible = True
                    Accountingstatus = ItemAccountingStatus.TooMuch
                Case Is < A
                    btnIcon.Image = lstImg.Images(1)
                    lblResult.Visible = True
                    Accountingstatus = ItemAccountingStatus.TooLittle
                Case Else
                    btnIcon.Image = lstImg.Images(2)
                    lblResult.Visible = False
                    Accountingstatus = ItemAccountingStatus.Equals
            End Select

            lblResult.Text = Math.Round(A - D, 2).ToString("N")
            lblAcctotal.Text = SharedSession.Session.Translate.GetText("ACCOUNTED") & ": " & D.ToString("N")
            lblDocTotal.Text = SharedSession.Session.Translate.GetText("AMOUNT") & ": " & A.ToString("N")

            ' The status is pushed to the accounting service and the event is raised only on a
            ' transition, compared with the status captured at the top of this call.
            If Accountingstatus <> P Then
                SharedSession.Session.Accounting.SetAccountingStatus(Regarding, Accountingstatus)
                RaiseEvent onAccountingStatusChanged(Accountingstatus, Regarding)
            End If

            Return D
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Binds the control to a profile and a document Id. Handler wiring, including whether AllowAll
    ''' applies, happens only on the first call after construction or ClearCache. Later calls,
    ''' including ReloadAccounting, only reload data. An empty Id clears the grid and makes it
    ''' read-only.
    ''' </summary>
    Public Sub Initialize(Profile As ListProfile, Regarding As Guid, TotalAmount As Double, Optional AllowAll As Boolean = False)
        If Not WireEvents Then
            WireEvents = True

            If Not AllowAll Then AddHandler SharedSession.Session.AccessControl.onSecurityContextChanged, AddressOf SecurityContextChanged Else Me.AllowAll = True
            AddHandler SharedSession.Session.Invoices.onDisplayNoDocument, AddressOf ClearData
            AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetColumnHeaders
            AddHandler SharedSession.Session.Invoices.onAfterSave, AddressOf onSave
            AddHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
            AddHandler SharedSession.Session.Accounting.onReloadAccounting, AddressOf ReloadAccounting
            AddHandler SharedSession.Session.Accounting.onAmountChanged, AddressOf AmountChanged
            AddHandler SharedSession.Session.Accounting.onSaveAccounting, AddressOf SaveAllRows

            ' Add handler that catches saving of document and saves rows
            AddHandler SharedSession.Session.Invoices.onBeforeRowSaved, AddressOf DocumentSaved
        End If

        Try
            ' Um zu sehen, ob der angemeldete Benutzer die Nutzung der Selective-Checkboxen überspringen kann
            noUseSelectivAccounting = SharedSession.Session.ApiClient.UserUseSelectivAccounting()

            Accountingstatus = ItemAccountingStatus.None
            Me.TotalAmount = TotalAmount
            Me.Profile = Profile
            Me.Regarding = Regarding

            If Regarding = Nothing Then
                ClearData()
                dg.ReadOnly = True
                Exit Sub
            End If

            Table = Profile.AsDataTable
            Source = New BindingSource
            Source.DataSource = Table
            dg.DataSource = Source
            ' This read-only setting is provisional. LoadRows calls SecurityContextChanged, which
            ' overwrites dg.ReadOnly from the "Accounting" permissions.
            dg.ReadOnly = CType(SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY"), AccessProfile).Execute

            SetColumnHeaders()
            LoadRows()

            For Each C As DataGridViewColumn In dg.Columns
                ' Programmatic sort mode prevents header clicks from reordering the rows.
                C.SortMode = DataGridViewColumnSortMode.Programmatic
            Next

            If dg.RowCount < 1 OrElse dg.Rows(0).IsNewRow Then
                Dim Item = SharedSession.Session.Invoices.CurrentTreeItem
                ' AutoAccountViews is a comma list matched without spaces or case. For example,
                ' "Inbox, Review" becomes ",INBOX,REVIEW,". A view named "review" then matches
                ' ",REVIEW," and an empty grid gets one automatic row.
                If Item IsNot Nothing AndAlso ("," & SharedSession.Session.Configuration.GetKeyValue("AutoAccountViews") & ",").Replace(" ", "").ToUpperInvariant.Contains("," & Item.ViewName.ToUpperInvariant & ",") Then
                    InsertRow()
                End If
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.Initialize(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row to the bound table with each column's resolved default value, then saves every
    ''' row. It does nothing unless AllowAll is set or the "Accounting" profile grants Create.
    ''' </summary>
    Private Sub InsertRow()
        If AllowAll OrElse CType(SharedSession.Session.AccessControl.SecurityContextPermissions("Accounting"), AccessProfile).Create Then
            Dim Values As Object(), I As Integer

            ReDim Values(dg.Columns.Count - 1)

            For I = 0 To dg.Columns.Count - 1
                Dim C As ListColumn = CType(dg.Columns(I).Tag, ListColumn)
                If C.DefaultValue <> "" Then Values(I) = GetDefaultValue(C)
            Next

            Table.Rows.Add(Values)
            SaveAllRows()
        End If
    End Sub

    ''' <summary>
    ''' Runs the profile's SELECT statement with $objectid$ replaced by the document Id and copies
    ''' matching columns into the bound table. The statement is lowercased before the replacement,
    ''' so the whole statement is sent in lower case. A result column the table lacks produces a
    ''' warning for every row.
    ''' </summary>
    Private Sub LoadRows()
        Try
            SecurityContextChanged()
            IgnoreEvents = True

            Dim DS As DataSet, DR As DataRow
            DS = SharedSession.Session.Invoices.ExecuteSQL(Profile.SelectSQL.ToLower.Replace("$objectid$", Regarding.ToString))
            If DS IsNot Nothing Then
                For Each R As DataRow In DS.Tables(0).Rows
                    DR = Table.Rows.Add
                    For Each C As DataColumn In R.Table.Columns
                        If DR.Table.Columns.Contains(C.ColumnName) Then
                            DR.Item(C.ColumnName) = R.Item(C.ColumnName)
                        Else
                            MessageBox.Show("Column: '" & C.ColumnName & "' does not exist!", "Missing column", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    Next
                Next
            End If

            dg.EndEdit()
            SetRowOptions()
            ' Rebuild snapshots the freshly loaded values into Cache. Later saves of these rows
            ' are then logged as changes rather than additions.
            Rebuild()
            btnIcon.Visible = True
            IgnoreEvents = False
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.LoadRows(): " & ex.Message, ex)
        End Try
    End Sub

    'Setzt Accountingfeld auf Completet wenn man alle Settings einträgt
    Private Sub onSave()
        GetTotalAmount()
        SetRowOptions()

    End Sub

    ''' <summary>
    ''' Substitutes $Field:Name$ from the current document row and $ColumnName$ from the given grid
    ''' row into SQL text. Single quotes are doubled for use inside SQL string literals, so "O'Neil"
    ''' becomes "O''Neil". Returns an empty string on error.
    ''' </summary>
    Private Function ParseRowSQLValues(Value As String, Row As DataGridViewRow) As String
        Try
            If Value.Contains("$") Then
                Value = Regex.Replace(Value, "\$Field:(?<Name>[^:$]+)\$", Function(Match As Match) If(CStr(SharedSession.Session.Invoices.CurrentRow(Match.Groups("Name").Value)), "").Replace("'", "''"), RegexOptions.IgnoreCase)

                For Each Column As DataGridViewColumn In dg.Columns
                    Value = Regex.Replace(Value, "\$" & Column.Name & "\$", Row.Cells(Column.Name).Value.ToString.Replace("'", "''"), RegexOptions.IgnoreCase)
                Next
            End If

            Return Value
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.ParseRowSQLValues(): " & ex.Message, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Replaces the cache with the current values of every row that has an Id. Rows whose Id is
    ''' DBNull are skipped. A repeated Id would make Dictionary.Add throw.
    ''' </summary>
    Private Sub Rebuild()
        Cache.Clear()

        For Each R As DataGridViewRow In dg.Rows
            If Not DBNull.Value.Equals(R.Cells("Id").Value) Then
                Dim D As New Dictionary(Of String, Object)

                For Each C As DataGridViewCell In R.Cells
                    D.Add(C.OwningColumn.Name.ToUpperInvariant, C.Value)
                Next

                Cache.Add(CType(R.Cells("Id").Value, Guid), D)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reinitialises with the stored profile, Id and total. Because WireEvents is already True,
    ''' only the data reload part of Initialize runs.
    ''' </summary>
    Private Sub ReloadAccounting()
        Initialize(Profile, Regarding, TotalAmount, AllowAll)
    End Sub

    ''' <summary>
    ''' Commits pending edits in the binding source first, so the values read from each row are
    ''' current. Then every row except the grid's placeholder new row is saved.
    ''' </summary>
    Private Sub SaveAllRows()
        Source.EndEdit()

        For Each Row As DataGridViewRow In dg.Rows
            If Not Row.IsNewRow Then SaveRow(Row)
        Next
    End Sub

    ''' <summary>
    ''' Upserts one row. Each procedure's parameters are filled from the row's cells, with DBNull
    ''' sent as "" for string types. If any call returns no data set or one named "EMPTY", a
    ''' diagnostic message appears and nothing is logged. Otherwise a history event is added,
    ''' "added" when the row's Id has no cache entry and "changed" with the differences otherwise,
    ''' and the cache is rebuilt.
    ''' </summary>
    Private Sub SaveRow(Row As DataGridViewRow)
        Try
            If Row.IsNewRow Then Exit Sub
            dg.EndEdit()

            Dim D As Dictionary(Of String, Object) = Nothing

            If Not DBNull.Value.Equals(Row.Cells("Id").Value) AndAlso Not Cache.TryGetValue(CType(Row.Cells("Id").Value, Guid), D) Then D = Nothing

            Dim B As New StringBuilder
            Dim L As New List(Of String)
            ' The standard add procedure is always followed by its user-defined companion, so both
            ' run with parameters taken from the same row.
            Dim P As String() = If(Profile.UpSertProc = "p_Accounting_Add", {"p_Accounting_Add", "p_Accounting_Add_UserDefined"}, {Profile.UpSertProc})

            For Each PP As String In P
                Dim Parameters As New List(Of SqlParameter)

                For Each PN As ProcParameter In SharedSession.Session.Invoices.GetProcParameters(PP)
                    Dim Parameter As New SqlParameter
                    Parameter.DbType = PN.DataType
                    Parameter.ParameterName = PN.ParameterName

                    If IsDBNull(Row.Cells(PN.ColumnName).Value) AndAlso (PN.DataType = DbType.String OrElse PN.DataType = DbType.StringFixedLength OrElse PN.DataType = DbType.AnsiString OrElse PN.DataType = DbType.AnsiStringFixedLength) Then
                        Parameter.Value = ""
                    Else
                        Parameter.Value = Row.Cells(PN.ColumnName).Value
                    End If

                    Parameters.Add(Parameter)

                    ' L prevents a column that is a parameter of both procedures from being logged
                    ' twice. Only visible, editable columns take part in the change text.
                    If D IsNot Nothing AndAlso Not L.Contains(PN.ColumnName.ToUpperInvariant) Then
                        L.Add(PN.ColumnName.ToUpperInvariant)

                        Dim C As DataGridViewColumn = Row.Cells(PN.ColumnName).OwningColumn
                        If C.Visible AndAlso Not C.ReadOnly Then
                            Dim O As Object = D.Item(PN.ColumnName.ToUpperInvariant)
                            Dim N As Object = Parameter.Value

                            ' Decimal values are compared numerically, so a cached 1.5 and a new
                            ' 1.50 are not reported as a change.
                            If PN.DataType = DbType.Decimal AndAlso Not O.Equals(DBNull.Value) AndAlso Not N.Equals(DBNull.Value) Then
                                O = CDec(O)
                                N = CDec(N)
                            End If

                            If O.ToString <> N.ToString Then
                                If B.Length > 0 Then B.Append(", " & vbCrLf)
                                B.AppendFormat(CultureInfo.CurrentCulture, "{0}: ""{1}"" → ""{2}""", C.HeaderText, O, N)
                            End If
                        End If
                    End If
                Next

                Dim DS As DataSet = SharedSession.Session.Invoices.ExecuteSp(PP, Parameters.ToArray)

                If DS Is Nothing OrElse DS.DataSetName = "EMPTY" Then
                    Dim Error1 As New StringBuilder
                    Error1.AppendLine(SharedSession.Session.Translate.GetText("ACCOUNTING_NOT_SAVED"))
                    Error1.AppendLine()
                    Error1.Append(SharedSession.Session.Translate.GetText("PROCEDURE"))
                    Error1.AppendLine(":")
                    Error1.Append("  """)
                    Error1.Append(PP)
                    Error1.AppendLine("""")
                    Error1.AppendLine()
                    Error1.Append(SharedSession.Session.Translate.GetText("PARAMETERS"))
                    Error1.AppendLine(":")

                    For Each Parameter As SqlParameter In Parameters
                        Error1.Append("  """ & Parameter.ParameterName)
                        Error1.Append(""" (")
                        Error1.Append(Parameter.DbType.ToString)
                        Error1.Append(") = """)
                        Error1.Append(If(Parameter.Value?.ToString, ""))
                        Error1.Append(""" (")
                        Error1.Append(If(Parameter.Value?.GetType.ToString, "Nothing"))
                        Error1.AppendLine(")")
                    Next

                    MessageBox.Show(Error1.ToString, SharedSession.Session.Configuration.SystemName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next

            If D Is Nothing Then
                Dim B1 As New StringBuilder

                For Each Cell As DataGridViewCell In Row.Cells
                    If Cell.OwningColumn.Visible AndAlso Not Cell.OwningColumn.ReadOnly AndAlso Cell.Value.ToString.Length > 0 Then
                        If B1.Length > 0 Then B1.Append(", " & vbCrLf)
                        B1.AppendFormat(CultureInfo.CurrentCulture, "{0}: ""{1}""", Cell.OwningColumn.HeaderText, Cell.Value)
                    End If
                Next

                If B1.Length > 0 Then
                    B1.Append(".")
                    SharedSession.Session.Flow.AddHistoryEvent(Regarding, HistoryEvent.AccountingAdded, B1.ToString)
                End If
            Else
                If B.Length > 0 Then
                    B.Append(".")
                    SharedSession.Session.Flow.AddHistoryEvent(Regarding, HistoryEvent.AccountingChanged, B.ToString)
                End If
            End If

            Rebuild()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.SaveRow(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the "Accounting" permissions to the grid: Read controls visibility, Write controls
    ''' editing, Create controls adding and Delete controls deleting. Execute grants full control
    ''' over other users' rows. In accounting mode "1", the add-row line is always off because rows
    ''' are inserted programmatically. AllowAll grants everything.
    ''' </summary>
    Private Sub SecurityContextChanged()
        If Not AllowAll Then
            dg.Visible = CType(SharedSession.Session.AccessControl.SecurityContextPermissions("Accounting"), AccessProfile).Read
            dg.ReadOnly = Not CType(SharedSession.Session.AccessControl.SecurityContextPermissions("Accounting"), AccessProfile).Write
            dg.AllowUserToAddRows = CType(SharedSession.Session.AccessControl.SecurityContextPermissions("Accounting"), AccessProfile).Create AndAlso SharedSession.Session.Configuration.GetKeyValue("AccountingMode") <> "1"
            dg.AllowUserToDeleteRows = CType(SharedSession.Session.AccessControl.SecurityContextPermissions("Accounting"), AccessProfile).Delete
            AccessFullControl = CType(SharedSession.Session.AccessControl.SecurityContextPermissions("Accounting"), AccessProfile).Execute
        Else
            dg.Visible = True
            dg.ReadOnly = False
            dg.AllowUserToAddRows = SharedSession.Session.Configuration.GetKeyValue("AccountingMode") <> "1"
            AccessFullControl = True
        End If
    End Sub

    ''' <summary>
    ''' Configures columns from the profile: translated headers, formats, alignment, read-only state
    ''' and visibility. Each column's Tag holds its ListColumn for the handlers. A column becomes
    ''' mandatory when the profile says so or when it is in the user's MustAccount list. Saved width
    ''' and visibility settings for the current tree item are applied last.
    ''' </summary>
    Private Sub SetColumnHeaders()
        MandatoryFields.Clear()

        Try
            If Profile IsNot Nothing AndAlso dg.DataSource IsNot Nothing AndAlso dg.ColumnCount >= 1 Then

                ToolStripMenuItem_SaveColumnWidth.Text = SharedSession.Session.Translate.GetText("COLUMNSWIDTH_SAVE")

                Dim C As ListColumn

                For Each C In Profile.ListColumns
                    dg.Columns(C.ColumnName).HeaderText = SharedSession.Session.Translate.GetColumnText(Profile.Name, C.ColumnName, C.Caption)
                    dg.Columns(C.ColumnName).DefaultCellStyle.Format = C.Formatting

                    If C.Mandatory Then
                        If Not MandatoryFields.Contains(C.ColumnName) Then
                            MandatoryFields.Add(C.ColumnName)
                            ' Marking the ListColumn itself as mandatory is what ValidateRow
                            ' checks. A column required only through MustAccount is therefore
                            ' enforced there too.
                            C.Mandatory = True
                        End If
                    Else
                        If SharedSession.Session.Users.CurrentUser.MustAccount.Contains(C.ColumnName) Then
                            If Not MandatoryFields.Contains(C.ColumnName) Then
                                MandatoryFields.Add(C.ColumnName)
                                C.Mandatory = True
                            End If
                        End If
                    End If

                    If C.ColumnDataType = ListColumnDataType.Decimal Then
                        ' Right alignment also makes F2 prepend "=" by default for these columns
                        ' in dg_PreviewKeyDown.
                        dg.Columns(C.ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg.Columns(C.ColumnName).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If

                    dg.Columns(C.ColumnName).DefaultCellStyle.BackColor = If(C.Readonly, Color.LightSteelBlue, Color.White)
                    dg.Columns(C.ColumnName).DisplayIndex = C.DisplayIndex
                    dg.Columns(C.ColumnName).ReadOnly = C.Readonly
                    dg.Columns(C.ColumnName).Tag = C
                    dg.Columns(C.ColumnName).Visible = C.Visible
                Next

                Dim Item = SharedSession.Session.Invoices.CurrentTreeItem
                If Item IsNot Nothing Then
                    For Each S As Entities.EditColumnProperty In SharedSession.Session.EditColumnProperties.GetProperties(Item.Id)
                        Dim Column As DataGridViewColumn = dg.Columns(S.ColumnName.Replace("Accounting_", ""))

                        If Column IsNot Nothing Then
                            Column.Visible = S.Visible
                            ' The saved pixel width is applied as FillWeight, so it only acts as a
                            ' proportion when the grid uses fill sizing.
                            Column.FillWeight = S.Width
                        End If
                    Next
                End If

                GetTotalAmount()
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.SetColumnHeaders(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' When the column's value differs from ActualValue, each mapping's SQL runs against this row.
    ''' The first result row's return column is written into the mapping's destination cell. With
    ''' ClearValues set, or when no row comes back, the destination is set to Nothing.
    ''' </summary>
    Private Sub SetMappings(Column As ListColumn, RowIndex As Integer, ClearValues As Boolean)
        Try
            Dim R As DataGridViewRow = dg.Rows(RowIndex)

            If R IsNot Nothing AndAlso Column.Mappings.Count >= 1 Then
                If ActualValue.ToString <> R.Cells(Column.ColumnName).Value.ToString Then
                    For Each M As ListColumnMapping In Column.Mappings
                        Dim Value As String = Nothing

                        If Not ClearValues Then
                            Dim DS As DataSet = SharedSession.Session.Invoices.ExecuteSQL(ParseRowSQLValues(M.GetValueSQL, R))

                            If DS IsNot Nothing Then
                                If DS.Tables.Count > 0 Then
                                    If DS.Tables(0).Rows.Count > 0 Then
                                        Value = DS.Tables(0).Rows(0).Item(M.GetValueReturnColumnName).ToString
                                    End If
                                End If
                            End If
                        End If

                        R.Cells(M.DestinationColumn.ColumnName).Value = Value
                    Next
                End If
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.SetMapping(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Locks rows owned by someone other than the current user, unless that user has full control,
    ''' and refreshes the document-total label.
    ''' </summary>
    Private Sub SetRowOptions()
        Try
            For Each Row As DataGridViewRow In dg.Rows
                If Row.Cells("OwnerName").Value IsNot Nothing Then
                    If Not Row.Cells("OwnerName").Value.Equals(SharedSession.Session.Users.CurrentUser.UserLogin) Then
                        SetRowReadOnly(Row)
                    End If
                End If
            Next
            lblDocTotal.Text = SharedSession.Session.Translate.GetText("AMOUNT") & ": " & TotalAmount.ToString("N")
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.SetRowOptions():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the row and its visible editable cells read-only, shown in light steel blue. Users
    ''' with full control keep every row editable.
    ''' </summary>
    Private Sub SetRowReadOnly(Row As DataGridViewRow)
        If AccessFullControl Then Exit Sub

        Try
            Row.ReadOnly = True

            For Each Col As DataGridViewColumn In dg.Columns
                If Not Col.ReadOnly AndAlso Col.Visible Then
                    Row.Cells(Col.Name).Style.BackColor = Color.LightSteelBlue
                    Row.Cells(Col.Name).ReadOnly = True
                End If
            Next
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.SetRowreadOnly(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the lookup dialog for the current column. The column's lookup SQL is resolved against
    ''' the current row. If the cursor is on the grid's new row, that row is first committed through
    ''' the binding source so the chosen value lands in a real row. NewRowIndex is read before the
    ''' commit because the commit changes what that index denotes.
    ''' </summary>
    Private Sub ShowSearchPopUp()
        Try
            If dg.CurrentRow Is Nothing OrElse dg.CurrentRow.ReadOnly Then Exit Sub

            Dim Column As ListColumn = DirectCast(dg.Columns(dg.CurrentCell.ColumnIndex).Tag, ListColumn)
            If Column IsNot Nothing AndAlso Column.LookupListSQL <> "" AndAlso Column.LookupListReturnColumnName <> "" Then
                Using lcv As New frmListColumnValues
                    lcv.Initialize(Column, ParseRowSQLValues(Column.LookupListSQL, dg.CurrentRow))
                    dg.EndEdit()

                    If lcv.ShowDialog(Me) = DialogResult.OK Then
                        If dg.CurrentRow.IsNewRow Then
                            Dim NewRowIndex As Integer = dg.NewRowIndex
                            Source.EndEdit()
                            dg.CurrentCell = dg.Rows(NewRowIndex).Cells(dg.CurrentCell.ColumnIndex)
                            dg.Rows(NewRowIndex).Cells(dg.CurrentCell.ColumnIndex).Value = lcv.SelectedValue
                        End If

                        dg.CurrentCell.Value = lcv.SelectedValue
                        ValidateCell(dg.CurrentCell.RowIndex, dg.CurrentCell.ColumnIndex)
                    End If
                End Using
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.ShowSearchpopup(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts the cell only if its upper-cased text appears among the user's selective-accounting
    ''' items for this column, compared case-insensitively. A repeated item makes Hashtable.Add
    ''' throw, which ValidateCell turns into False.
    ''' </summary>
    Private Function ValidateCellSelektivAccounting(RowIndex As Integer, ColumnIndex As Integer, Column As ListColumn) As Boolean

        Dim hash As Hashtable = New Hashtable()
        Dim cellValue As String = dg.Rows(RowIndex).Cells(ColumnIndex).Value.ToString().ToUpper()


        For Each accRow As DataRow In SharedSession.Session.AccountingSelective.UserItems(Column.ColumnName).Tables(0).Rows
            hash.Add(accRow("item").ToString.ToUpper, Nothing)
        Next


        If hash.ContainsKey(cellValue) = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns True for the new row, for a value equal to ActualValue, and for an empty value.
    ''' Otherwise it checks ValidateSQL, or the selective item list when selective accounting
    ''' applies to both session and column. A query with no rows clears the mappings and fails. A
    ''' Nothing data set is accepted. A missing ListColumn, active IgnoreEvents or an exception
    ''' yields False.
    ''' </summary>
    Private Function ValidateCell(RowIndex As Integer, ColumnIndex As Integer) As Boolean
        Try
            If IgnoreEvents Then Return False
            If RowIndex = dg.NewRowIndex Then Return True

            Dim Column As ListColumn = DirectCast(dg.Columns(ColumnIndex).Tag, ListColumn)
            If Column Is Nothing Then Return False

            If ActualValue.ToString = dg.Rows(RowIndex).Cells(ColumnIndex).Value.ToString Then Return True

            If Column.ValidateSQL <> "" AndAlso dg.Rows(RowIndex).Cells(ColumnIndex).Value.ToString <> "" Then
                If SharedSession.Session.Accounting.SelectiveAccounting AndAlso Column.SelectiveAccounting AndAlso Not noUseSelectivAccounting Then
                    Return ValidateCellSelektivAccounting(RowIndex, ColumnIndex, Column)
                Else
                    Dim DS As DataSet = SharedSession.Session.Invoices.ExecuteSQL(ParseRowSQLValues(Column.ValidateSQL, dg.Rows(RowIndex)))

                    If DS Is Nothing Then Return True
                    If DS.Tables.Count < 1 Then Return False
                    If DS.Tables(0).Rows.Count < 1 Then
                        SetMappings(Column, RowIndex, True)
                        Return False
                    End If
                End If
            End If

            SetMappings(Column, RowIndex, False)
            Return True
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.ValidateCell(): " & ex.Message, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Validates every non-read-only column of a row. Mandatory columns must be non-blank, other
    ''' columns must not carry the error colour, and each must pass ValidateCell. Failing cells turn
    ''' salmon and become current. Rows owned by other users and the new row pass unchecked. Returns
    ''' Nothing on an exception, which dg_RowValidating ignores.
    ''' </summary>
    Private Function ValidateRow(Index As Integer) As Boolean?
        Try
            If IgnoreEvents OrElse Index = dg.NewRowIndex Then Return True

            Dim Row As DataGridViewRow = dg.Rows(Index)
            If Row.Cells("ownername").Value.ToString <> SharedSession.Session.Users.CurrentUser.UserLogin Then Return True

            Dim OkResult As Boolean? = True

            For Each Col As DataGridViewColumn In dg.Columns
                Dim C As ListColumn = DirectCast(Col.Tag, ListColumn)
                If Not C.Readonly Then

                    Dim V As Boolean = True

                    If C.Mandatory Then
                        If Row.Cells(C.ColumnName).Value.ToString.Trim = "" Then V = False
                    Else
                        If Row.Cells(C.ColumnName).Style.BackColor = Color.DarkSalmon Then V = False
                    End If

                    If V AndAlso ValidateCell(Index, Col.Index) Then
                        Row.Cells(C.ColumnName).Style.BackColor = If(C.Readonly, Color.LightSteelBlue, Color.White)
                    Else
                        Row.Cells(C.ColumnName).Style.BackColor = Color.DarkSalmon
                        OkResult = False

                        Try
                            dg.CurrentCell = dg.Rows(Index).Cells(C.ColumnName)
                        Catch
                        End Try
                    End If
                End If
            Next

            Return OkResult
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlAccounting.ValidateRow(): " & ex.Message, ex)
            Return Nothing
        End Try
    End Function
End Class
