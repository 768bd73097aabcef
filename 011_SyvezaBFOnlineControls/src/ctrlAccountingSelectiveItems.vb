' A settings panel that lists the items of one accounting dimension in a grid with a tick column
' and saves each tick for one group. Initialize must run first: it stores the dimension and group,
' builds the tick column from the group's saved items, binds the grid and reads the group's
' "select all" setting. Ticks made in the grid, and the list buttons, write through SetCheck or
' RemoveAll on the dimension. The "all selected" button instead saves a SELECTIVE_ALL flag through
' the API client and locks the grid while that flag is on. Search and Clear only filter the shown
' rows and never change the saved selection.
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms

Public Class ctrlAccountingSelectiveItems

    ''' <summary>
    ''' Saved items of the group, keyed by upper-cased, trimmed item text. It stays Nothing until
    ''' IsSelected first needs it.
    ''' </summary>
    Private _Items As Hashtable = Nothing
    Private _AccDim As Entities.AccountingSelDimension = Nothing
    Private _GroupId As Guid = Guid.Empty
    Private _ItemsLoaded As Boolean = False

    Public Sub Initialize(AccDim As Syveza.Entities.AccountingSelDimension, groupId As Guid)
        ' Mono lays a ToolStripTextBox out at its text's width (0 when empty): the designer's width is kept.
        SearchTextBox.Control.MinimumSize = New Size(200, 0)
        SearchTextBox.Control.MaximumSize = SearchTextBox.Control.MinimumSize
        _AccDim = AccDim
        _GroupId = groupId

        Dim allselected As Boolean = False

        AddHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
        AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaption

        SetCaption()

        ' A Boolean column named with one space; it becomes ordinal 0, so every original column
        ' shifts right by one and the item key is read from index 1.
        Dim cSel As New DataColumn(" ", GetType(Boolean))
        Dim DT As DataTable = AccDim.Data().Tables(0)

        For Each col As DataColumn In DT.Columns
            ' Columns are renamed to their translated headers, so later code reaches them by
            ' index, never by name.
            col.ColumnName = SharedSession.Session.Translate.GetColumnText("KONTERING", col.ColumnName, col.ColumnName)
        Next
        DT.Columns.Add(cSel)
        cSel.SetOrdinal(0)

        Dim totalCount As Integer = DT.Rows.Count
        Dim selectedCount As Integer = 0

        For Each R As DataRow In DT.Rows
            ' An item counts as ticked when its text, normalised as in LoadSelectedItems, is among
            ' the group's saved items.
            Dim selected As Boolean = IsSelected(R(1).ToString)
            If selected Then selectedCount += 1
            R(0) = selected
        Next


        ' The list button starts in its "remove all" state only when every row is ticked; an empty
        ' table also gives 0 = 0 and starts that way.
        If totalCount = selectedCount Then
            btnAlll.Checked = True
            btnAlll.Text = SharedSession.Session.Translate.GetText("DESELECT_ALL_IN_LIST", "Remove all")
        End If

        lw.DataSource = DT

        For Each c As UltraGridColumn In lw.DisplayLayout.Bands(0).Columns
            c.CellActivation = Activation.NoEdit
            c.CellClickAction = CellClickAction.RowSelect
        Next
        lw.DisplayLayout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        lw.DisplayLayout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        ' Descending on the Boolean tick column puts ticked rows first, and the item column sorts
        ' them ascending within each group.
        lw.DisplayLayout.Bands(0).Columns(0).SortIndicator = SortIndicator.Descending
        lw.DisplayLayout.Bands(0).Columns(1).SortIndicator = SortIndicator.Ascending
        lw.DisplayLayout.Bands(0).Columns(0).Width = 42
        ' Only the tick column can be edited; a click on any other cell selects the row.
        lw.DisplayLayout.Bands(0).Columns(0).CellActivation = Activation.AllowEdit
        lw.DisplayLayout.Bands(0).Columns(0).CellClickAction = CellClickAction.Edit
        _ItemsLoaded = True

        Dim allSel = False
        ' A missing or unparseable setting leaves allSel False, so the grid stays enabled.
        Boolean.TryParse(SharedSession.Session.ApiClient.GetAccountingSelectiveSettingByKey(_AccDim.Id, _GroupId, "SELECTIVE_ALL"), allSel)
        declareAllSelected(allSel)
    End Sub

    ''' <summary>
    ''' Only unhooks both handlers; after a cache clear the captions no longer follow language
    ''' changes.
    ''' </summary>
    Private Sub ClearCache()
        RemoveHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
        RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaption
    End Sub

    Private Sub SetCaption()
        btnAllSelected.Text = If(btnAllSelected.Checked, SharedSession.Session.Translate.GetText("DESELECT_ALL", "Deselect all"), SharedSession.Session.Translate.GetText("SELECT_ALL", "Select all"))
        btnAlll.Text = If(btnAlll.Checked, SharedSession.Session.Translate.GetText("DESELECT_ALL_IN_LIST", "Remove all"), SharedSession.Session.Translate.GetText("SELECT_ALL_IN_LIST", "Select all"))
        btnRemove.Text = SharedSession.Session.Translate.GetText("DESELECT_ALL_IN_LIST", "Remove all")
        SearchButton.Text = SharedSession.Session.Translate.GetText("SEARCH")
        ClearButton.Text = SharedSession.Session.Translate.GetText("CLEAR")
    End Sub

    Private Function IsSelected(t As String) As Boolean
        If _Items Is Nothing Then LoadSelectedItems()
        ' " abc" and "ABC" both give the key "ABC", so matching ignores case and surrounding
        ' spaces.
        Return _Items.ContainsKey(t.ToUpper.Trim)
    End Function

    Private Sub LoadSelectedItems()
        _Items = New Hashtable

        ' Filled lazily on the first lookup and never reloaded, so later SetCheck calls do not
        ' change it.
        For Each R As DataRow In _AccDim.GetItemsByGroup(_GroupId).Tables(0).Rows
            Dim v As String = R("item").ToString.ToUpper.Trim
            ' After normalisation a duplicate item keeps the id of its first row.
            If Not _Items.ContainsKey(v) Then
                _Items.Add(v, R("id"))
            End If
        Next
    End Sub

    Private Sub lw_Click(sender As System.Object, e As System.EventArgs) Handles lw.Click
        _ItemsLoaded = True
    End Sub

    Private Sub btnAlll_Click(sender As Object, e As EventArgs) Handles btnAlll.Click
        If btnAlll.Checked = False Then
            _ItemsLoaded = True
            Me.Cursor = Cursors.WaitCursor

            For Each R As DataRow In CType(lw.DataSource, DataTable).Rows
                ' Each row is saved one by one through SetCheck with the key from column 1, then
                ' ticked in the table.
                _AccDim.SetCheck(_GroupId, CStr(R(1)), True)
                R(0) = True
            Next

            Me.Cursor = Cursors.Default
            btnAlll.Checked = True
            btnAlll.Text = SharedSession.Session.Translate.GetText("DESELECT_ALL_IN_LIST", "Remove all")

        Else

            ' Held False while the rows are unticked so that no per-row SetCheck is written;
            ' RemoveAll has already cleared the group's stored items in a single call.
            _ItemsLoaded = False
            Me.Cursor = Cursors.WaitCursor
            _AccDim.RemoveAll(_GroupId)
            For Each R As DataRow In CType(lw.DataSource, DataTable).Rows
                R(0) = False
            Next
            _ItemsLoaded = True
            Me.Cursor = Cursors.Default

            btnAlll.Checked = False
            btnAlll.Text = SharedSession.Session.Translate.GetText("SELECT_ALL_IN_LIST", "Select all")
        End If
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click

    End Sub

    Private Sub lw_CellChange(sender As System.Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles lw.CellChange
        Dim C As UltraGridCell = e.Cell

        If C.Column.Index = 0 Then
            ' Changes are only written through SetCheck while _ItemsLoaded is True, which it is
            ' once Initialize has bound the grid, except while the list button clears the rows.
            ' Otherwise, the tick only changes the grid.
            If _ItemsLoaded Then
                ' The editor's resolved value carries the new tick while the edit is still
                ' pending, and column 1 gives the item key.
                _AccDim.SetCheck(_GroupId, CStr(e.Cell.Row.Cells(1).Value), CBool(e.Cell.EditorResolved.Value))
            End If
            ' Committing the row at once writes the tick into the bound DataTable without waiting
            ' for the row to lose focus.
            lw.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow)
        End If
    End Sub

    Private Sub ClearButton_Click(sender As Object, e As EventArgs) Handles ClearButton.Click
        Dim band As UltraGridBand = lw.DisplayLayout.Bands(0)
        SearchTextBox.Text = String.Empty
        ' Starts at 1, so the tick column is never filtered; the filter mode set in FilterGridRows
        ' is left in place.
        For i As Integer = 1 To band.Columns.Count - 1
            band.Columns(i).AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            band.ColumnFilters(i).FilterConditions.Clear()
        Next
    End Sub

    Private Sub SearchButton_Click(sender As Object, e As EventArgs) Handles SearchButton.Click
        FilterGridRows()
    End Sub

    ''' <summary>
    ''' Each item column gets a single Contains condition on the lower-cased, trimmed text; with the
    ''' Or operator a row stays visible when any column matches.
    ''' </summary>
    Private Sub FilterGridRows()
        Dim srch As String = SearchTextBox.Text.ToLower.Trim
        Dim band As UltraGridBand = lw.DisplayLayout.Bands(0)
        band.Override.RowFilterMode = RowFilterMode.AllRowsInBand

        For i As Integer = 1 To band.Columns.Count - 1
            band.ColumnFilters(i).FilterConditions.Clear()
            band.ColumnFilters(i).FilterConditions.Add(FilterComparisionOperator.Contains, srch)
        Next
        band.ColumnFilters.LogicalOperator = FilterLogicalOperator.Or
    End Sub

    Private Sub SearchTextBox_Click(sender As Object, e As EventArgs) Handles SearchTextBox.Click

    End Sub

    Private Sub SearchTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SearchTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key press keeps Enter from reaching the text box or the form.
            e.SuppressKeyPress = True
            FilterGridRows()
        End If
    End Sub

    Private Sub lw_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles lw.AfterCellUpdate

    End Sub

    Private Sub btnAllSelected_Click(sender As Object, e As EventArgs) Handles btnAllSelected.Click
        setAllSelected(btnAllSelected.Checked)
    End Sub

    ''' <summary>
    ''' Shows the saved flag without writing it back, and is used only while loading.
    ''' </summary>
    Private Sub declareAllSelected(value As Boolean)
        If value Then
            btnAllSelected.Checked = True
            lw.Enabled = False
            btnAllSelected.Text = SharedSession.Session.Translate.GetText("DESELECT_ALL", "Deselect all")
        Else
            btnAllSelected.Checked = False
            lw.Enabled = True
            btnAllSelected.Text = SharedSession.Session.Translate.GetText("SELECT_ALL", "Select all")
        End If
    End Sub

    ''' <summary>
    ''' The argument is taken as the current state and flipped: True turns the flag off, saves
    ''' "false" and enables the grid; False saves "true" and disables it. The row ticks are left as
    ''' they are either way.
    ''' </summary>
    Private Sub setAllSelected(value As Boolean)
        If value Then
            btnAllSelected.Checked = False
            lw.Enabled = True
            SharedSession.Session.ApiClient.SetAccountingSelectiveSettingByKey(_AccDim.Id, _GroupId, "SELECTIVE_ALL", "false")
            btnAllSelected.Text = SharedSession.Session.Translate.GetText("SELECT_ALL", "Select all")
        Else
            btnAllSelected.Checked = True
            lw.Enabled = False
            SharedSession.Session.ApiClient.SetAccountingSelectiveSettingByKey(_AccDim.Id, _GroupId, "SELECTIVE_ALL", "true")
            btnAllSelected.Text = SharedSession.Session.Translate.GetText("DESELECT_ALL", "Deselect all")
        End If
    End Sub

End Class
