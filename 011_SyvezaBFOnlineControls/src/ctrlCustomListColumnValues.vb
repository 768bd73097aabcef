' Shows a lookup list in a grid so the user can pick a value, with text filtering and a sort order
' that is saved per list. Initialize builds the grid's columns and rows from the first table of
' the given DataSet, keeps every added row in Rows as the master copy, and caches the upper-cased
' text of searchable cells in their Tag. Each search-box edit clears the grid, refills it from
' Rows and then reapplies the saved sort. Enter or a double-click raises onValueChanged, after
' which the host reads SelectedValue. Sort column, direction and numeric-sort mode are kept in
' user settings keyed by the list column's Id.
Imports System.Windows.Forms
Imports Syveza.Entities

Public Class ctrlCustomListColumnValues
  ' Variables for text search
  Private ReadOnly Rows As New List(Of DataGridViewRow)
  Private _column As Integer
  ''' <summary>
  ''' Stays False while Initialize sets the checkbox and loads rows, so those changes are not
  ''' written back to the user settings.
  ''' </summary>
  Private Initialized As Boolean = False
  Private ListColumn As ListColumn

  Public Event onValueChanged()

  ''' <summary>
  ''' Windows shell comparison that orders digit runs by numeric value, so "A2" sorts before "A10".
  ''' </summary>
  Private Declare Unicode Function StrCmpLogicalW Lib "shlwapi.dll" _
     (ByVal A As String, ByVal B As String) As Integer

  Private Sub CheckBox_SortMode_CheckedChanged(Sender As Object, Argument As EventArgs) Handles CheckBox_SortMode.CheckedChanged
    If Initialized Then
      SharedSession.Session.UserSettings.SetValue("ACCOUNTING_SORTM_" + ListColumn.Id.ToString("N").ToUpperInvariant,
                                                  If(CheckBox_SortMode.Checked, "1", "0"), False)
      Sort()
    End If
  End Sub

  Private Sub dg_KeyDown(Sender As Object, Argument As KeyEventArgs) Handles dg.KeyDown
    If (Argument.KeyCode = Keys.Enter) Then
      RaiseEvent onValueChanged()
      ' Stops the grid from also moving to the next row, which would fire RowEnter and change the
      ' value just reported.
      Argument.SuppressKeyPress = True
    End If
  End Sub

  Private _SelectedValue As String = ""
  Private Sub dg_RowEnter(Sender As Object, Argument As DataGridViewCellEventArgs) Handles dg.RowEnter
    ' Keeps the return-column value of the row being entered; it is exposed through SelectedValue
    ' when onValueChanged is raised.
    _SelectedValue = dg.Rows(Argument.RowIndex).Cells(ListColumn.LookupListReturnColumnName).Value.ToString()
  End Sub

#Region "sort compare set up"
  Private Sub dg_SortCompare(Sender As Object, Argument As DataGridViewSortCompareEventArgs) Handles dg.SortCompare
    If (CheckBox_SortMode.Checked) Then
      ' Used only in numeric mode; otherwise the grid compares the cells by their column's
      ' ValueType.
      Argument.SortResult = StrCmpLogicalW(Convert.ToString(Argument.CellValue1), Convert.ToString(Argument.CellValue2))
      Argument.Handled = True
    End If
  End Sub
  Private Sub dg_Sorted(Sender As Object, Argument As EventArgs) Handles dg.Sorted
    If Initialized Then
      If dg.SortOrder = SortOrder.Ascending Then
        ' The sort is stored as a signed 1-based column number, e.g. column index 2 gives 3 when
        ' ascending and -3 when descending, so zero never has to stand for a column.
        SharedSession.Session.UserSettings.SetValue("ACCOUNTING_SORT_" + ListColumn.Id.ToString("N").ToUpperInvariant(), dg.SortedColumn.Index + 1, False)
      Else
        SharedSession.Session.UserSettings.SetValue("ACCOUNTING_SORT_" + ListColumn.Id.ToString("N").ToUpperInvariant(), -(dg.SortedColumn.Index + 1), False)
      End If
    End If
  End Sub
#End Region

#Region "Search"
  Private Sub txtSearch_KeyDown(Sender As Object, Argument As KeyEventArgs) Handles txtSearch.KeyDown
    Select Case Argument.KeyCode
      Case Keys.Enter
        RaiseEvent onValueChanged()
      Case Keys.Down
        dg.Select()
    End Select
  End Sub

  Private Sub txtSearch_TextChanged(ByVal Sender As Object, ByVal Argument As EventArgs) Handles txtSearch.TextChanged
    dg.Rows.Clear()
    searchEngine()
  End Sub

  Private Sub searchEngine()
    If txtSearch.Text.Length > 0 Then
      search()
    Else
      ' An empty search restores every master row that is not already in the grid.
      Dim NotContainedRows As New List(Of DataGridViewRow)
      For Each Row As DataGridViewRow In Rows
        If Not dg.Rows.Contains(Row) Then NotContainedRows.Add(Row)
      Next
      dg.Rows.AddRange(NotContainedRows.ToArray())
    End If
    Sort()
  End Sub
#End Region

  Public ReadOnly Property SelectedValue As String
    Get
      Return _SelectedValue
    End Get
  End Property

#Region "Initialize"
  Public Sub Initialize(ByVal ListColumn As Syveza.Entities.ListColumn, ByVal Lookup As String, ByVal columnIndex As String, ByVal Data As DataSet)
    ' Rows are filtered only when selective accounting is on for the session and for the column,
    ' and the user is not switched off from it.
    Dim SelectiveAccountingOff As Boolean = (Not SharedSession.Session.ApiClient.UserUseSelectivAccounting())
    Me._column = columnIndex
    Me.ListColumn = ListColumn
    Me.txtSearch.Focus()

    ' Populate the data-grid with values
    For Each column As DataColumn In Data.Tables(0).Columns
      ' One read-only text column per table column, in the same order, so cell i of a new row
      ' matches ItemArray(i).
      dg.Columns.Add(New DataGridViewTextBoxColumn With {
          .Name = column.ColumnName,
          .ValueType = column.DataType, .ReadOnly = True
      })
    Next

    ' Case for selective accounting.
    If SharedSession.Session.Accounting.SelectiveAccounting AndAlso ListColumn.SelectiveAccounting AndAlso SelectiveAccountingOff = False Then
      Dim ItemsTable As New Hashtable
      Dim _AS As DataSet = SharedSession.Session.AccountingSelective.UserItems(ListColumn.ColumnName)

      For Each _ItemsRow As DataRow In _AS.Tables(0).Rows
        ItemsTable(_ItemsRow("item").ToString.ToUpperInvariant) = Nothing
      Next

      Dim newRows As New List(Of DataGridViewRow)
      For Each Row As DataRow In Data.Tables(0).Rows
        Dim newDataGridViewRow As New DataGridViewRow
        newDataGridViewRow.CreateCells(dg)
        For i = 0 To Row.ItemArray.Length - 1
          newDataGridViewRow.Cells(i).Value = Row.ItemArray(i)
        Next

        ' Only rows whose first column, trimmed and upper-cased, appears in the user's items are
        ' kept. A duplicate item that differs only in case is stored once.
        If ItemsTable.ContainsKey(Row(0).ToString.ToUpperInvariant.Trim) Then
          newRows.Add(newDataGridViewRow)
        End If
      Next

      dg.Rows.AddRange(newRows.ToArray)
    Else
      Dim newRows As New List(Of DataGridViewRow)
      For Each Row As DataRow In Data.Tables(0).Rows
        Dim newDataGridViewRow As New DataGridViewRow
        newDataGridViewRow.CreateCells(dg)
        For i = 0 To Row.ItemArray.Length - 1
          newDataGridViewRow.Cells(i).Value = Row.ItemArray(i)
        Next
        newRows.Add(newDataGridViewRow)
      Next

      dg.Rows.AddRange(newRows.ToArray)
    End If

    Dim ArrayColumns As New List(Of DataGridViewColumn)
    ' The searchable column names come as a comma-separated list, e.g. "Code, Name" gives "CODE"
    ' and " NAME", trimmed below and matched to grid columns ignoring case.
    Dim arrSearch As String() = ListColumn.LookupListSearchColumns.ToUpperInvariant().Split(New String() {","}, System.StringSplitOptions.RemoveEmptyEntries)
    Dim i2 As Integer = 0

    ' Read which columns is allowed to search
    While (i2 < arrSearch.Length)
      Dim coln As String = arrSearch(i2)
      coln = coln.Trim()

      For Each _Col As DataGridViewColumn In dg.Columns
        If _Col.Name.ToUpperInvariant = coln Then 'Add to the list of columns
          ArrayColumns.Add(_Col)
        End If
      Next
      i2 += 1
    End While

    ' Fill Rows from dg.Rows 
    For Each _Row As DataGridViewRow In dg.Rows
      Rows.Add(_Row)
      For Each _Cell As DataGridViewCell In _Row.Cells
        If ArrayColumns.Contains(_Cell.OwningColumn) Then
          ' Only cells in searchable columns get a Tag; search skips cells whose Tag is Nothing.
          _Cell.Tag = _Cell.Value.ToString.ToUpperInvariant
        End If
      Next
    Next

    ' Set up list sorting.
    CheckBox_SortMode.Checked = (SharedSession.Session.UserSettings.GetSetting("ACCOUNTING_SORTM_" + ListColumn.Id.ToString("N").ToUpperInvariant(), "1").Value = "1")
    CheckBox_SortMode.Text = SharedSession.Session.Translate.GetText("NUMERICAL_SORTING")
    ' The search box is hidden when none of the listed search columns exists in the grid.
    txtSearch.Visible = (ArrayColumns.Count > 0)
    ' Sort list when dg loaded
    Initialized = True
    Sort()
    txtSearch.Focus()
  End Sub
#End Region

#Region "Where to search"
  ''' <summary>
  ''' A column value of 2 makes search test every cell in the row; any other value tests only that
  ''' column index.
  ''' </summary>
  Public Sub whereToSearch(ByVal column As Integer)
    _column = column
    searchEngine()
  End Sub
#End Region

#Region "Sorts list"
  Private Sub Sort()
    Dim SortedColumnNumber As Integer = 0
    ' The default "1" sorts the first column ascending. A value of -3 sorts column index 2
    ' descending. A value of 0 or a column number outside the grid makes the column lookup throw,
    ' which is ignored, so the grid keeps its current order.
    If Integer.TryParse(SharedSession.Session.UserSettings.GetSetting("ACCOUNTING_SORT_" + ListColumn.Id.ToString("N").ToUpperInvariant(), "1").Value, SortedColumnNumber) Then
      Try
        dg.Sort(dg.Columns.Item(Math.Abs(SortedColumnNumber) - 1), If(SortedColumnNumber >= 0, System.ComponentModel.ListSortDirection.Ascending, System.ComponentModel.ListSortDirection.Descending))
      Catch
      End Try
    End If

    ' Scrolls the first selected row to the top of the view after the order has changed.
    If dg.SelectedRows.Count > 0 Then dg.FirstDisplayedScrollingRowIndex = dg.SelectedRows(0).Index
  End Sub
#End Region

#Region "Search"
  Private Sub search()
    ' Like's wildcard characters in the typed text are bracketed so they match literally. For
    ' example, "a*b" becomes "*A[*]B*", a case-insensitive substring match against the upper-cased
    ' Tags.
    Dim pattern As String = "*" & txtSearch.Text.ToUpperInvariant().Replace("[", "[[]").Replace("?", "[?]").Replace("*", "[*]").Replace("#", "[#]") + "*"
    Dim newRows As New List(Of DataGridViewRow)
    dg.Rows.Clear()

    For Each Row As DataGridViewRow In Rows
      If _column <> 2 Then
        Dim cell As DataGridViewCell = Row.Cells(_column)
        If cell.Tag IsNot Nothing AndAlso cell.Tag Like pattern Then
          newRows.Add(Row)
        End If
      Else
        ' search in ALL colums
        For Each cell As DataGridViewCell In Row.Cells
          If cell.Tag IsNot Nothing AndAlso cell.Tag Like pattern Then
            newRows.Add(Row)
            ' Leaves the cell loop once a cell matches, so a row is added only once.
            Exit For
          End If
        Next
      End If
    Next

    dg.Rows.AddRange(newRows.ToArray)
  End Sub
#End Region

  Private Sub dg_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dg.CellMouseDoubleClick
    ' A row index of -1 is the column header, so double-clicking a header does not pick a value.
    If e.RowIndex > -1 Then
      RaiseEvent onValueChanged()
    End If
  End Sub
End Class
