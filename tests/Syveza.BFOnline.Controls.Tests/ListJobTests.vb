Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Syveza.BFOnline.Controls

''' <summary>
''' Acting on a selected invoice from the list, against the server stand-in (fresh data for
''' each test, signed in as Anna). The list sits on a form beside the folder tree, which opens the folder
''' as the invoice workspace does; dialogs are answered as a user would.
''' </summary>
Partial Public Class ListJobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance of the class for every test, so each test gets its own Server
    ''' and data, and Dispose releases them again.
    ''' </summary>
    Private ReadOnly Server As New Server
    Private S As Session
    ''' <summary>
    ''' Stays Nothing until Open runs, which is why Dispose uses ?. on it.
    ''' </summary>
    Private Screen As Form
    Private List As ctrlDataList

    Public Sub New()
        ' Every test starts signed in through the constructor, before any call to Open.
        S = Server.SignIn(Server.Anna, Server.AnnaPassword)
    End Sub

    ''' <summary>
    ''' The list on a form beside the folder tree, opened on the folder of the view; loaded before the form is shown,
    ''' as the workspace opens its start folder (010 CompanySelectionForm), where loadedBeforeShown is set.
    ''' </summary>
    Private Sub Open(view As String, Optional loadedBeforeShown As Boolean = False)
        ' A fixed size of 1600 by 700 gives the grid room to lay out its columns.
        Screen = New Form With {.ShowInTaskbar = False, .Size = New Drawing.Size(1600, 700)}
        Dim tree As New ctrlMenuTree With {.Dock = DockStyle.Left, .SelectedViewName = view}
        List = New ctrlDataList With {.Dock = DockStyle.Fill}
        Screen.Controls.Add(List)
        ' The tree is added after the list so it is docked first on the left and the Fill list
        ' takes the remaining space. In the other order the list would cover the whole form.
        Screen.Controls.Add(tree)
        ' Normally the form is shown first and loaded after. With loadedBeforeShown, the same
        ' loading steps run before Show.
        If Not loadedBeforeShown Then Screen.Show()
        List.Initialize()
        tree.Initialize()
        ' Selecting the default node opens the folder named by SelectedViewName, which fills the
        ' list initialized just before.
        tree.SelectDefaultNode()
        If loadedBeforeShown Then Screen.Show()
        ' Processes the messages posted while loading, so the grid's rows exist before a test
        ' picks one.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Screen is Nothing when the test never called Open.
        Screen?.Dispose()
        Server.Dispose()
    End Sub

    Private Shared Function Id(docId As Integer) As Guid
        ' The docId fills the end of the last group; 1001 gives
        ' 88888888-0000-0000-0000-000000001001. Only four-digit ids give the 12 digits that this
        ' group needs, and other lengths make the Guid constructor throw FormatException.
        Return New Guid("88888888-0000-0000-0000-00000000" & docId)
    End Function

    Private Function Row(docId As Integer) As UltraGridRow
        ' Single throws unless exactly one grid row carries the docId.
        Return List.docList.Grid.Rows.Single(Function(r) CInt(r.Cells("DocId").Value) = docId)
    End Function

    ''' <summary>Makes the invoice's row the active and only selected one, as a click does.</summary>
    Private Sub Pick(docId As Integer)
        Dim grid = List.docList.Grid
        ' The row is made active before the selection is reset, and then selected alone, so the
        ' active row and the selected row agree.
        grid.ActiveRow = Row(docId)
        grid.Selected.Rows.Clear()
        Row(docId).Selected = True
        Application.DoEvents()
    End Sub

    Private Shared Function Status(docId As Integer) As FlowStatus
        Return CType(SharedSession.Session.Invoices.GetItemRow(Id(docId))("FlowStatus"), FlowStatus)
    End Function

    Private Shared Function Owners(docId As Integer) As String()
        ' Returns the owners' logins in the order the dataset lists them, which is the order the
        ' tests' arrays compare against.
        Return SharedSession.Session.Flow.GetItemOwners(Id(docId)).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("UserLogin").ToString).ToArray
    End Function

    Private Shared Function Notes(docId As Integer) As String()
        Return SharedSession.Session.Notes.Items(Id(docId)).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("Note").ToString).ToArray
    End Function

    ''' <summary>Answers the next modal dialog of type T with Act, as the user would.</summary>
    Private Shared Sub Answer(Of T As Form)(act As Action(Of T))
        ' A WinForms timer runs on the UI thread and keeps ticking inside the modal loop of a
        ' dialog that a later PerformClick opens. It must therefore be started before the button
        ' that opens the dialog is clicked.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' Requiring both Modal and Visible means the dialog is answered
                                   ' only once it is actually up.
                                   Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                   If f Is Nothing Then Return
                                   ' The timer is disposed before act runs, so the answer is given
                                   ' once, even if act opens another modal loop in which the timer
                                   ' could tick again.
                                   timer.Dispose()
                                   act(f)
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub ApproveHandsTheInvoiceToTheNextApproverAndTakesItOutOfTheInbox()
        Open("INBOX")
        Pick(1001)
        ' Approve hides the row from the inbox, hands ownership on to the next approver, and sets
        ' the status to InFlow.
        List.btnApprove.PerformClick()
        Assert.True(Row(1001).Hidden)
        Assert.Equal({Server.Bo}, Owners(1001))
        Assert.Equal(FlowStatus.InFlow, Status(1001))
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub DeclineKeepsTheNoteAndSendsTheInvoiceBack()
        Open("INBOX")
        Pick(1001)
        ' The answer is queued before Decline is clicked, because the click blocks while the note
        ' dialog is open.
        Answer(Of frmDeclineNote)(Sub(f)
                                      f.ctlDeclineNote.txtMessage.Text = "Wrong amount"
                                      f.ctlDeclineNote.btnOk.PerformClick()
                                  End Sub)
        List.btnDecline.PerformClick()
        Assert.True(Row(1001).Hidden)
        Assert.Equal(FlowStatus.FlowDeclined, Status(1001))
        Assert.Contains("Wrong amount", Notes(1001))
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub AOneLetterNoteMeetsTheMandatoryMinimumAndIsKept()
        Using f As New Form With {.ShowInTaskbar = False}
            Dim c As New ctrlDeclineNote
            f.Controls.Add(c)
            f.Show()
            ' DisplayMandatory makes the note required, and a single character is enough for OK to
            ' store it.
            c.Initialize(Id(1001), DeclineNoteDisplayMode.DisplayMandatory)
            c.txtMessage.Text = "x"
            c.btnOk.PerformClick()
        End Using
        Assert.Contains("x", Notes(1001))
    End Sub

    <Fact>
    Public Sub AssignToMeMakesTheUserTheOnlyOwner()
        Open("ALL")
        Pick(1004)
        List.btnAssignMe.PerformClick()
        ' The user ends up as the single owner, whoever owned the invoice before.
        Assert.Equal({Server.Anna}, Owners(1004))
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub AssignToAnotherUserHandsTheInvoiceToTheUserPicked()
        Open("INBOX")
        Pick(1002)
        Answer(Of frmSelectUser)(Sub(f)
                                     ' The user is found by the login shown in the item's second
                                     ' column.
                                     f.SelUser.lw.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = Server.Bo).Selected = True
                                     f.btnOk.PerformClick()
                                 End Sub)
        List.btnAssignOther.PerformClick()
        ' Once handed to another user, the invoice leaves the current user's inbox.
        Assert.True(Row(1002).Hidden)
        Assert.Equal({Server.Bo}, Owners(1002))
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub DeleteKeepsTheNoteAndMarksTheInvoiceDeleted()
        Open("INBOX")
        Pick(1003)
        Answer(Of frmDeleteNote)(Sub(f)
                                     f.txtNote.Text = "Sent twice"
                                     f.btnOK.PerformClick()
                                 End Sub)
        List.btnDelete.PerformClick()
        Assert.True(Row(1003).Hidden)
        Assert.Equal(FlowStatus.Deleted, Status(1003))
        ' A deleted invoice keeps no owners.
        Assert.Empty(Owners(1003))
        Assert.Contains("Sent twice", Notes(1003))
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub ArchiveMovesTheInvoiceToTheArchive()
        Open("ALL")
        Pick(1005)
        List.btnArchive.PerformClick()
        Assert.True(Row(1005).Hidden)
        Assert.Equal(FlowStatus.Archived, Status(1005))
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub MarkPaidEndsTheOpenFlowAndMarksTheInvoicePaid()
        Open("ALL")
        Pick(1004)
        List.btnPayed.PerformClick()
        Assert.True(Row(1004).Hidden)
        Assert.Equal(FlowStatus.Paid, Status(1004))
        ' Marking the invoice paid also ends its flow; the status change alone is not enough.
        Assert.False(SharedSession.Session.Flow.DocumentIsInFlow(Id(1004)))
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub ExportingOneOfTwoSelectedInvoicesHidesOnlyTheOneExported()
        Open("INBOX")
        Pick(1001)
        Row(1002).Selected = True
        ' Only 1001 is in the export list even though 1002 is selected too, so the export must
        ' hide just the rows it exported.
        List.beginExport(New List(Of KeyValuePair(Of Guid, String)) From {New KeyValuePair(Of Guid, String)(Id(1001), "1001")})
        Assert.True(Row(1001).Hidden)
        Assert.False(Row(1002).Hidden)
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub RefreshShowsWhatChangedOnTheServer()
        Open("INBOX")
        ' The change goes through the session rather than the list, so the grid does not reflect
        ' it until Refresh.
        SharedSession.Session.Flow.FlowTo(Server.Anna, Id(1004), FlowToUserMethod.Add)
        List.btnRefresh.PerformClick()
        Assert.False(Row(1004).Hidden)
        ' The three inbox rows from the start plus the one just flowed to the user make four.
        Assert.Equal(4, List.docList.RowCount)
    End Sub

    ''' <summary>The merge dialog's search finds the creditor's invoices (the filter is joined to the folder's query without its ORDER BY).</summary>
    <Fact>
    Public Sub MergeDocumentsSearchFindsTheCreditorsInvoices()
        Open("INBOX")
        Pick(1003)
        Dim found As String() = Nothing
        Answer(Of frmMergeDocuments)(Sub(f)
                                         f.ctrlMerge.txtDocumentFilter.Text = "kontor"
                                         ' Enter in the filter box starts the search; the hits are
                                         ' read before the dialog is cancelled.
                                         GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ctrlMerge.txtDocumentFilter, {New KeyEventArgs(Keys.Enter)})
                                         found = f.ctrlMerge.lw.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
                                         f.ctrlMerge.btnCancel.PerformClick()
                                     End Sub)
        List.ToolStripButton_Merge.PerformClick()
        Assert.Equal({"1004", "1001"}, found)
        Assert.Empty(Server.Errors)
    End Sub

    <Fact>
    Public Sub ExportWritesTheListAsAWorkbook()
        Open("INBOX")
        ' Files are matched by write time from one second before the export, so only the workbook
        ' this export writes should qualify. Single fails if none or several do.
        Dim since = Date.Now.AddSeconds(-1)
        List.btnExcel.PerformButtonClick()
        Dim file = New DirectoryInfo(Path.GetTempPath()).GetFiles("*.xlsx").Where(Function(f) f.LastWriteTime >= since).Single()
        ' useHeaderRow makes each row a dictionary keyed by the header captions, such as Doc. no.
        ' and Creditor.
        Dim rows = MiniExcelLibs.MiniExcel.Query(file.FullName, useHeaderRow:=True).Cast(Of IDictionary(Of String, Object)).ToList()
        ' The file is deleted before the asserts, so it is removed even when they fail.
        file.Delete()
        ' Rows come out in the list's order, highest document number first, so rows(2) is invoice
        ' 1001.
        Assert.Equal({"1003", "1002", "1001"}, rows.Select(Function(r) Convert.ToString(r("Doc. no."))).ToArray)
        Assert.Equal("Kontorland A/S", rows(2)("Creditor"))
    End Sub

    <Fact>
    Public Sub PropertiesShowTheInvoicesDocument()
        Open("INBOX")
        Pick(1002)
        Dim shown As Entities.Document = Nothing
        Answer(Of frmFileProperties)(Sub(f)
                                         ' The properties dialog's grid shows the document object;
                                         ' it is captured here and the dialog is then closed.
                                         shown = CType(f.Props.pg.SelectedObject, Entities.Document)
                                         f.Close()
                                     End Sub)
        List.ctxBtnProperties.PerformClick()
        Assert.Equal("invoice-1002.pdf", shown.Filename)
        Assert.Empty(Server.Errors)
    End Sub
End Class
