Imports System.Reflection
Imports Syveza.BFOnline.Controls

''' <summary>
''' The invoice list's cancel flow and payment flow buttons against the server stand-in (fresh data for each
''' test); the list sits beside the folder tree, which opens the folder as the workspace does.
''' </summary>
Partial Public Class ListJobTests

    ''' <summary>Makes the invoices' rows the selected ones, as a click and Ctrl+clicks do.</summary>
    Private Sub PickAll(ParamArray docIds As Integer())
        Dim grid = List.docList.Grid
        grid.ActiveRow = Row(docIds(0))
        grid.Selected.Rows.Clear()
        For Each docId In docIds
            Row(docId).Selected = True
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>The flow whose start as a payment flow the invoice's history shows, or Nothing.</summary>
    Private Shared Function PaymentFlowStarted(docId As Integer) As String
        Return SharedSession.Session.Flow.GetHistory(Id(docId)).Tables(0).Rows.Cast(Of DataRow).
            Where(Function(r) CInt(r("EventId")) = HistoryEvent.PaymentFlowStarted).Select(Function(r) r("Besked").ToString).SingleOrDefault
    End Function

    ''' <summary>Cancel flow asks first; No changes nothing, Yes ends the flows of the selected invoices and the list shows they left;
    ''' the history says so only where a flow ran (1003 has none).</summary>
    <Fact>
    Public Sub CancelFlowEndsTheFlowsOfTheSelectedInvoicesOnceConfirmed()
        Open("INBOX")
        PickAll(1001, 1002, 1003)
        Assert.True(List.btnCancelFlow.Available)
        Answer(Of Form)(Sub(box) box.DialogResult = DialogResult.No)
        List.btnCancelFlow.PerformClick()
        Assert.Equal({FlowStatus.InFlow, FlowStatus.InFlow}, {Status(1001), Status(1002)})

        Answer(Of Form)(Sub(box) box.DialogResult = DialogResult.Yes)
        List.btnCancelFlow.PerformClick()
        Assert.Equal({FlowStatus.FlowCancelled, FlowStatus.FlowCancelled}, {Status(1001), Status(1002)})
        Assert.False(SharedSession.Session.Flow.DocumentIsInFlow(Id(1001)))
        Assert.Equal({1, 0}, {1001, 1003}.Select(Function(d) SharedSession.Session.Flow.GetHistory(Id(d)).Tables(0).Rows.Cast(Of DataRow).
            Count(Function(r) CInt(r("EventId")) = HistoryEvent.FlowCancelled)))
        Assert.Equal({1003}, Listed())
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>After a reload that ends with buttons in the overflow, Decline and Delete stand on the toolbar after the icon buttons.</summary>
    <Fact>
    Public Sub AfterCancelFlowReloadsTheListDeclineAndDeleteStandAfterTheIconButtons()
        Open("INBOX")
        Screen.Width = 1350 ' the list as wide as in the workspace, so that the reload ends with buttons in the overflow
        PickAll(1001, 1002)
        Answer(Of Form)(Sub(box) box.DialogResult = DialogResult.Yes)
        List.btnCancelFlow.PerformClick()
        Assert.Equal(ToolStripItemPlacement.Overflow, List.btnCancelFlow.Placement)
        Assert.True(List.btnDecline.Bounds.Left >= List.ToolStripButton_Merge.Bounds.Right, List.btnDecline.Bounds.ToString)
        Assert.True(List.btnDelete.Bounds.Left >= List.btnDecline.Bounds.Right, List.btnDelete.Bounds.ToString)
    End Sub

    ''' <summary>Start payment flow puts the approved invoices into the payment flow, whose first user gets them; one that breaks the payment rule is named and stays.</summary>
    <Fact>
    Public Sub StartPaymentFlowSendsTheApprovedInvoicesOnAndKeepsOneThatBreaksThePaymentRule()
        Open("APPROVED")
        PickAll(1005, 1051, 1052)
        Assert.True(List.btnStartPaymentFlow.Available)
        Dim said As String = Nothing
        Answer(Of Form)(Sub(box)
                            said = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                            box.Close()
                        End Sub)
        List.btnStartPaymentFlow.PerformClick()
        Assert.Equal("1052: The invoice date is missing, so the payment has no due date." & Environment.NewLine, said)
        Assert.Equal({FlowStatus.InPaymentFlow, FlowStatus.InPaymentFlow, FlowStatus.FlowAccepted}, {Status(1005), Status(1051), Status(1052)})
        Assert.Equal({Server.Bo}, Owners(1051))
        Assert.Equal("Payment Flow - November First", PaymentFlowStarted(1051))
        Assert.Equal({1052}, Listed())
        Assert.Empty(Server.Errors)
    End Sub

    ''' <summary>Approve and pay is offered to a payment approver alone; it approves the invoice and puts it into the payment flow; one whose approval is refused stays out.</summary>
    <Fact>
    Public Sub ApproveAndPayApprovesTheInvoiceAndPutsItIntoThePaymentFlow()
        Open("INBOX", loadedBeforeShown:=True)
        Assert.Equal({1003, 1002, 1001}, Listed())
        Assert.False(List.btnApproveAndPay.Available)

        Screen.Dispose()
        Server.SignIn(Server.Bo, Server.BoPassword)
        Open("INBOX")
        PickAll(1004, 1006)
        Assert.True(List.btnApproveAndPay.Available)
        List.btnApproveAndPay.PerformClick()
        Assert.Equal({FlowStatus.InPaymentFlow, FlowStatus.NotInFlow}, {Status(1004), Status(1006)})
        Assert.Equal({Server.Bo}, Owners(1004))
        Assert.Equal({Server.Bo}, Owners(1006))
        Assert.Equal("Payment Flow - November First", PaymentFlowStarted(1004))
        Assert.Null(PaymentFlowStarted(1006))
        List.btnRefresh.PerformClick()
        Assert.Equal({1006}, Listed())
        Assert.Empty(Server.Errors)
    End Sub
End Class
