' A search window that builds one SQL query over Items, left-joined to FlowStatuses, from the
' filter controls and shows the rows in a grid. The selected row's document and notes open in two
' further tabs. Initialize must run before a search, because it loads the filter fields and keeps
' the view name that HandleColumns later uses to choose, label and order the grid columns. Picking
' a tab or double-clicking a row loads the document or notes for the first selected row, read from
' its "id" cell. The form also keeps a Session reference to itself and a language-change handler.
Imports Syveza.Entities

Public Class frmSuperSearch
    ''' <summary>
    ''' Set by Initialize. Both the filter fields and the list columns are looked up under this view
    ''' name.
    ''' </summary>
    Private _viewName As String = ""
    ''' <summary>
    ''' Measured by btnSearch_Click after a successful search and read only by SetStatusLabel.
    ''' </summary>
    Private _Duration As Double = 0

#Region "Events"
    Private Sub frmSuperSearch_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Drops the session's reference to this form once it closes.
        Session.WindowControls.SearchForm = Nothing
    End Sub
    Private Sub frmSuperSearch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub frmSuperSearch_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            SetCaptions()
            ' The document viewer gets a fresh Guid here. The buttons for accounting, showing the
            ' document and OCR are hidden because this window only previews documents.
            ctDoc.Initialize(Guid.NewGuid())
            ctDoc.btnAcounting.Visible = False
            ctDoc.btnShowDoc.Visible = False
            ctDoc.btnOCR.Visible = False
            ctNotes.Initialize()

            ' Captions are re-read whenever the session language changes, not only on load.
            AddHandler Session.Translate.onLanguageChanged, AddressOf SetCaptions
        Catch ex As Exception
            Session.Exceptions.Report("frmSuperSearch_Load()", ex)
        End Try
    End Sub
#End Region

#Region "Methods"
    Public Sub Initialize(ByVal ViewName As String)
        ctFields.Initialize(ViewName)
        _viewName = ViewName
        ' The filter panel gets 25 pixels per visible field, so four visible fields make it 100
        ' pixels tall.
        ctFields.Height = ctFields.VisibleControlsCount * 25
        ' "ALL" is not numeric, so it leaves TOP out of BuildSQL. Only a number typed into the box
        ' limits the row count.
        cboResults.Items.Add(Session.Translate.GetText("ALL"))
        cboResults.SelectedIndex = 0

        lblSearchTime.Text = ""
    End Sub

    Private Sub SetCaptions()
        Me.Text = Session.Translate.GetText("SEARCH")
        btnSearch.Text = Session.Translate.GetText("SEARCH")
        btnClose.Text = Session.Translate.GetText("CLOSE")
        lblRows.Text = Session.Translate.GetText("ROWS")
        TabResult.Text = Session.Translate.GetText("RESULTS")
        TabDocument.Text = Session.Translate.GetText("DOCUMENT")
        TabNotes.Text = Session.Translate.GetText("NOTES")

    End Sub

    ''' <summary>
    ''' Every filter line ends in " AND ", which follows "WHERE 1=1 AND ". Once the text is trimmed
    ''' it always ends in "AND", and the last four characters are cut off. With no filters, "WHERE
    ''' 1=1 AND" becomes "WHERE 1=1".
    ''' </summary>
    Private Function BuildSQL() As String
        Dim sqlmain As New Text.StringBuilder
        sqlmain.AppendLine("SELECT")
        If IsNumeric(cboResults.Text) Then
            sqlmain.AppendLine("TOP " & cboResults.Text.ToString)
        End If
        sqlmain.AppendLine("i.* ,")
        sqlmain.AppendLine("isnull(ft.FlowStatusName,'#CUSTOM ' + CAST(i.flowstatus as varchar(10))) as FlowStatusName")
        sqlmain.AppendLine("FROM")
        sqlmain.AppendLine("Items i")
        sqlmain.AppendLine("left join FlowStatuses ft on i.FlowStatus = ft.Id")
        sqlmain.AppendLine("WHERE 1=1 AND ")

        Dim result As String = String.Empty
        For Each c As ctrlSuperSearchField In ctFields.InvoicefieldControls
            Select Case c.iField.ColumnType
                Case Enumerations.enumColumnType.BIT
                    ' An empty string from GetBolValue means the checkbox sets no filter.
                    result = c.GetBolValue
                    If result <> "" Then
                        sqlmain.AppendLine(c.iField.ColumnName & " = " & result & " AND ")
                    End If
                Case Enumerations.enumColumnType.DATO
                    Dim d1 As String = c.GetDate1().Replace("'", "''")
                    Dim d2 As String = c.GetDate2().Replace("'", "''")

                    ' With only the first date, DATEDIFF by day matches any time on that calendar
                    ' day. With only the second date, rows match up to 23:59:00 of that day. With
                    ' both, the range runs from midnight of the first day to 23:59:59 of the
                    ' second.
                    If d1 <> "" And d2 = "" Then
                        sqlmain.AppendLine("DATEDIFF(day," & c.iField.ColumnName & ",'" & d1 & "') = 0 AND ")
                    End If

                    If d1 = "" And d2 <> "" Then
                        sqlmain.AppendLine(c.iField.ColumnName & " <= '" & d2 & " 23:59:00' AND ")
                    End If

                    If d1 <> "" And d2 <> "" Then
                        sqlmain.AppendLine(c.iField.ColumnName & " BETWEEN '" & d1 & " 00:00:00' AND '" & d2 & " 23:59:59' AND ")
                    End If


                Case Enumerations.enumColumnType.MONEY
                    ' Each bound is checked by NumberLiteral, so text that is not a number raises
                    ' an error before any SQL runs. One bound gives an equality test and only the
                    ' upper one gives "<=". Both give an inclusive BETWEEN, so 100 and 200 match
                    ' rows from 100 to 200 including both ends.
                    Dim n1 As String = NumberLiteral(c.GetNum1())
                    Dim n2 As String = NumberLiteral(c.GetNum2())

                    If n1 <> "" And n2 = "" Then
                        sqlmain.AppendLine(c.iField.ColumnName & " = " & n1 & " AND ")
                    End If

                    If n1 = "" And n2 <> "" Then
                        sqlmain.AppendLine(c.iField.ColumnName & " <= " & n2 & " AND ")
                    End If

                    If n1 <> "" And n2 <> "" Then
                        sqlmain.AppendLine(c.iField.ColumnName & " BETWEEN " & n1 & " AND " & n2 & " AND ")
                    End If

                Case Enumerations.enumColumnType.TEXTFIELD
                    Dim s As String = c.GetStringValue()
                    If s <> "" Then
                        ' Semicolons, quotes, double quotes, percent signs and asterisks are
                        ' stripped rather than escaped. For example, o'neil* becomes oneil and
                        ' matches through LIKE '%oneil%'.
                        s = s.Replace(";", "")
                        s = s.Replace("'", "")
                        s = s.Replace("""", "")
                        s = s.Replace("%", "")
                        s = s.Replace("*", "").Trim()
                        sqlmain.AppendLine(c.iField.ColumnName & " LIKE '%" & s & "%' AND ")
                    End If
                Case Enumerations.enumColumnType.COMBOLIST
                    Dim s As String = c.GetStringValue()
                    If s <> "" Then
                        ' Here single quotes are doubled instead, so O'Hara is sent as 'O''Hara'
                        ' and matched exactly.
                        sqlmain.AppendLine(c.iField.ColumnName & " = '" & s.Replace("'", "''") & "' AND ")
                    End If
            End Select


        Next

        Dim sqlAll As String = sqlmain.ToString.Trim()
        sqlAll = sqlAll.Substring(0, sqlAll.Length - 4).Trim

        ' The newest documents come first.
        sqlAll = sqlAll + " ORDER BY i.Docid DESC"
        Return sqlAll

    End Function

    Private Shared Function NumberLiteral(ByVal value As String) As String
        ' An empty or missing bound returns "" so that BuildSQL leaves it out of the query.
        If value Is Nothing OrElse value = "" Then Return ""
        ' GetNum1/GetNum2 hand a number on with a dot as its decimal mark, so it is read in the
        ' invariant culture, not in the user's, where a dot may be no decimal mark.
        If Not Decimal.TryParse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Nothing) Then
            ' NumberStyles.Float does not allow group separators, so a value like "12,5" is
            ' rejected. btnSearch_Click catches the exception and shows it as a search error.
            Throw New ArgumentException("Invalid number: " & value)
        End If
        Return value
    End Function

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Try
            Dim timer As New Entities.AtomTimer(Session)
            timer.Start()
            Dim sql As String = BuildSQL()
            Dim ds As DataSet = Session.Invoices.ExecuteSQL(sql)
            ' The old binding is cleared first. If the query returns no table, the grid stays
            ' empty and the status label keeps its previous text.
            dg.DataSource = Nothing
            If ds.Tables.Count = 0 Then
                Exit Sub
            End If
            ' Mono's grid regenerates its columns when its handle is created; the handle is made before binding.
            Dim handle As IntPtr = dg.Handle
            dg.DataSource = ds.Tables(0)
            HandleColumns()
            ' Mono spreads a Fill grid's width over its columns in its layout, not when a column is hidden.
            dg.PerformLayout()

            ' The previewed document belonged to the old result set, so it is cleared.
            ctDoc.ClearDocument()

            dg.Visible = True
            TabControl1.SelectedIndex = 0

            timer.Stop()
            _Duration = timer.Duration
            SetStatusLabel()

        Catch ex As Exception
            ' After any failure, whether in the filters, the query or the column setup, the grid
            ' is hidden and the document and notes are cleared.
            dg.Visible = False
            ctDoc.ClearDocument()
            ctNotes.Clear()
            MessageBox.Show("Search resultet in error: " & vbNewLine & ex.Message, "Search", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dg.DataSource = Nothing
        End Try
    End Sub

    Private Sub SetStatusLabel()
        Dim statusText As String = Session.Translate.GetText("SEARCHDURATION")
        ' $1 becomes the grid's row count and $2 the duration rounded to four decimals, so
        ' 0.123456 shows as 0.1235.
        statusText = statusText.Replace("$1", dg.Rows.Count.ToString)
        statusText = statusText.Replace("$2", Math.Round(_Duration, 4).ToString)
        lblSearchTime.Text = statusText
    End Sub

#Region "Datagrid logic"

    ''' <summary>
    ''' HideAlleColumns first hides every column from "i.*" except the status and lock columns. Then
    ''' each ShowInList field is shown with its label, alignment and format. dg.Columns(name)
    ''' expects each listed field's column to be present in the result set.
    ''' </summary>
    Private Sub HandleColumns()
        HideAlleColumns()
        Dim Fields As List(Of InvoiceField) = Session.Invoices.GetInvoiceEditFields(_viewName)
        For Each field As InvoiceField In Fields
            Dim Count As Integer = 0
            If field.ShowInList Then
                dg.Columns(field.ColumnName).HeaderText = field.Label
                dg.Columns(field.ColumnName).Tag = field
                dg.Columns(field.ColumnName).DisplayIndex = Count
                dg.Columns(field.ColumnName).Visible = field.ShowInList
                Count = Count + 1

                ' Column alignment
                Select Case field.TextAlign
                    Case HorizontalAlignment.Center
                        dg.Columns(field.ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        dg.Columns(field.ColumnName).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case HorizontalAlignment.Left
                        dg.Columns(field.ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        dg.Columns(field.ColumnName).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case HorizontalAlignment.Right
                        dg.Columns(field.ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg.Columns(field.ColumnName).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                End Select

                ' Only the "belob" money column gets this format. It shows 1234.5 as 1,234.50,
                ' using the current culture's separators.
                If field.ColumnType = Enumerations.enumColumnType.MONEY And field.ColumnName.ToLower = "belob" Then
                    dg.Columns(field.ColumnName).DefaultCellStyle.Format = "0,0.00"
                End If

            End If
        Next
        ' This pass sets the final column order, after the display indexes set in the loop above.
        SortColumns(Fields)
    End Sub
    Private Sub SortColumns(ByVal columns As List(Of InvoiceField))
        Try
            ' SortOrder is used as an index from 0 to 500. A value outside that range throws, and
            ' the Catch reports it. If two fields share a SortOrder, the later one wins.
            Dim arrColumns(500) As String
            Dim totalCount As Integer
            For Each iField As InvoiceField In columns
                arrColumns(iField.SortOrder) = iField.ColumnName
            Next
            totalCount = 0
            ' Filled slots are numbered in order and gaps are skipped. SortOrders 1, 3 and 7
            ' become display positions 0, 1 and 2.
            For x As Integer = 0 To 500
                If arrColumns(x) <> "" Then
                    dg.Columns(arrColumns(x)).DisplayIndex = totalCount
                    totalCount = totalCount + 1
                End If
            Next
            ' While the first displayed column is hidden, it is moved to the end. The loop stops
            ' once a visible column holds display position 0.
            Do While True
                For Each Column As DataGridViewColumn In dg.Columns
                    If Column.DisplayIndex = 0 Then
                        If Not Column.Visible Then
                            Column.DisplayIndex = dg.Columns.Count - 1
                        Else
                            Exit Do
                        End If
                    End If
                Next
            Loop
        Catch ex As Exception
            Session.Exceptions.Report("ctrlList.SortColumns():" & ex.Message, ex)
        End Try
    End Sub
    Private Sub HideAlleColumns()
        For Each Column As DataGridViewColumn In dg.Columns
            Select Case Column.Name.ToLower()
                ' The status column from the query's isnull expression and the lock column stay
                ' visible with fixed headers, whatever the field list says.
                Case "flowstatusname"
                    Column.HeaderText = "Status"
                Case "lockedby"
                    Column.HeaderText = Session.Translate.GetText("LOCKEDBY")
                Case Else
                    Column.Visible = False
            End Select
        Next
    End Sub

    ' Show document for selected row
    ' -------------------------------------------------------------------------
    Private Sub ShowDocument()
        ' Switching to the document tab raises TabControl1_SelectedIndexChanged, and that handler
        ' loads the document.
        If dg.SelectedRows Is Nothing Then Exit Sub
        If dg.SelectedRows.Count = 0 Then Exit Sub
        TabControl1.SelectedIndex = 1
    End Sub

    Private Sub loaddocument()
        If dg.SelectedRows Is Nothing Then
            ctDoc.ClearDocument()
            Exit Sub
        End If

        If dg.SelectedRows.Count = 0 Then
            ctDoc.ClearDocument()
            Exit Sub
        End If

        Dim r As DataGridViewRow = dg.SelectedRows(0)
        ' The "id" cell of the Items row is read as the document's Guid.
        Dim InvoiceId As Guid = r.Cells("id").Value
        ctDoc.ShowDocument(InvoiceId)
    End Sub

    Private Sub dg_DoubleClick(sender As Object, e As System.EventArgs) Handles dg.DoubleClick
        ShowDocument()
    End Sub
    Private Sub dg_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dg.KeyDown
        If e.KeyCode = Keys.Enter Then
            ShowDocument()
        End If
    End Sub

    Private Sub LoadNotes()
        If dg.SelectedRows Is Nothing Then
            ctNotes.Visible = False
            Exit Sub
        End If

        If dg.SelectedRows.Count = 0 Then
            ctNotes.Visible = False
            Exit Sub
        End If

        Dim r As DataGridViewRow = dg.SelectedRows(0)
        Dim InvoiceId As Guid = r.Cells("id").Value
        ' Notes are bound to the selected item's id. With no selection, the notes control is
        ' hidden instead.
        ctNotes.Regarding = InvoiceId
        ctNotes.Visible = True
    End Sub


#End Region

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        ' Tab 1 is the document and tab 2 is the notes. Each loads only when its tab is picked, so
        ' moving the selection does not reload them.
        If TabControl1.SelectedIndex = 1 Then
            loaddocument()
        End If

        If TabControl1.SelectedIndex = 2 Then
            LoadNotes()
        End If

    End Sub


    Private Sub dg_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dg.SelectionChanged
        If dg.SelectedRows Is Nothing Then
            TabNotes.Text = Session.Translate.GetText("NOTES")
            Exit Sub
        End If

        If dg.SelectedRows.Count = 0 Then
            TabNotes.Text = Session.Translate.GetText("NOTES")
            Exit Sub
        End If

        Dim r As DataGridViewRow = dg.SelectedRows(0)
        Dim InvoiceId As Guid = r.Cells("id").Value

        ' The notes tab caption shows the selected row's note count, for example "NOTES (3)". It
        ' shows the plain caption when there are no notes or nothing is selected.
        Dim notecount As Integer = Session.Notes.GetNoteCount(InvoiceId)
        If notecount = 0 Then
            TabNotes.Text = Session.Translate.GetText("NOTES")
            Exit Sub
        End If
        TabNotes.Text = Session.Translate.GetText("NOTES") & " (" & Session.Notes.GetNoteCount(InvoiceId).ToString & ")"
    End Sub
#End Region
End Class
