Imports System.Reflection
Imports Syveza.BFOnline.Controls

''' <summary>
''' The invoice list's grid: sorting, its menu and a write from another thread, against the server stand-in (fresh
''' data for each test); the list sits beside the folder tree, which opens the folder as the workspace does.
''' </summary>
Partial Public Class ListJobTests

    Private Function DocIds(rows As IEnumerable(Of Infragistics.Win.UltraWinGrid.UltraGridRow)) As Integer()
        Return rows.Select(Function(r) CInt(r.Cells("DocId").Value)).ToArray()
    End Function

    ''' <summary>Clicks the column's header, as the user does to sort by it.</summary>
    Private Sub SortBy(column As String)
        Dim grid = List.docList.Grid
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellMouseEventArgs(grid.Columns(column).Index, -1, 5, 5, click)})
        Application.DoEvents()
    End Sub

    ''' <summary>After sorting by two headers the active and selected row is still the invoice shown, the actions act on it, and a row hidden before stays hidden.</summary>
    <Fact>
    Public Sub SortingByTwoHeadersKeepsTheShownInvoiceActiveAndHiddenRowsHidden()
        Open("ALL")
        Pick(1004)
        List.btnArchive.PerformClick()
        Pick(1003)
        SortBy("Belob")
        SortBy("Kreditor")
        Dim grid = List.docList.Grid
        Assert.Equal({1003}, DocIds({grid.ActiveRow}))
        Assert.Equal({1003}, DocIds(grid.Selected.Rows))
        Assert.Equal(Id(1003), SharedSession.Session.Invoices.CurrentRowId)
        Assert.False(CType(grid, DataGridView).Rows(Row(1004).Index).Visible)
        List.btnArchive.PerformClick()
        Assert.Equal({1003, 1004}, {1001, 1002, 1003, 1004, 1005, 1006}.Where(Function(d) Status(d) = FlowStatus.Archived).ToArray())
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>A right click in the list opens the list's menu, whose Mark gives the selected invoice the mark picked.</summary>
    <Fact>
    Public Sub ARightClickOpensTheListsMenuWhoseMarkMarksTheInvoice()
        Open("INBOX")
        Pick(1002)
        Dim grid = List.docList.Grid
        Dim cell = grid.GetCellDisplayRectangle(1, Row(1002).Index, False)
        Dim release = Message.Create(grid.Handle, &H205, IntPtr.Zero, New IntPtr((cell.Y + 2) << 16 Or (cell.X + 2)))
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {release})
        Application.DoEvents()
        Assert.True(List.ctxList.Visible)
        List.btnMarkRed.PerformClick()
        List.btnFilterMarkRed.PerformClick()
        Assert.Equal({1002}, Listed())
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>An accounting status reported from a worker thread, as the accounting lines report theirs, is written into the list's row on the list's own thread.</summary>
    <Fact>
    Public Sub AnAccountingStatusReportedFromAWorkerIsWrittenOnTheListsThread()
        Open("INBOX")
        Dim writers As New List(Of Integer)
        AddHandler CType(Row(1002).ListObject, DataRowView).Row.Table.RowChanged, Sub(s, e) writers.Add(Threading.Thread.CurrentThread.ManagedThreadId)
        Dim worker As New Threading.Thread(Sub() SharedSession.Session.Invoices.FireOnAccountingStatusChanged(ItemAccountingStatus.TooMuch, Id(1002)))
        worker.Start()
        worker.Join()
        Application.DoEvents()
        Assert.Equal({Threading.Thread.CurrentThread.ManagedThreadId}, writers.Distinct().ToArray())
        Assert.Equal(ItemAccountingStatus.TooMuch, CType(Row(1002).Cells("AccountingStatus").Value, ItemAccountingStatus))
    End Sub
End Class
