''' <summary>
''' Shows the replies recorded for one flow in a grid, with id columns hidden and headers
''' translated. Initialize takes a flow id, or an item id whose last flow is looked up when the flow
''' id is empty. Reloading the same non-empty flow id is skipped, and the grid is hidden when no
''' flow is found. ClearData resets the stored id, so the next Initialize reloads. After each
''' binding, DataBindingComplete adds a reply column and fills it with translated accepted or
''' declined text from the FlowReply code.
''' </summary>
Public Class ctrlFlowReplies
    Private _FlowId As Guid = Guid.Empty
    Private _itemId As Guid = Guid.Empty

    Public Sub Initialize(ByVal FlowId As Guid)
        ' With no item id, an empty flow id only hides the grid.
        Me.Initialize(FlowId, Guid.Empty)
    End Sub

    Public Sub ClearData()
        ' Resetting the id means the next Initialize with any non-empty flow id loads again
        ' instead of exiting early.
        Me._FlowId = Guid.Empty
        Me.dg.DataSource = Nothing
        Me.dg.Visible = False
    End Sub

    Public Sub Initialize(ByVal FlowId As Guid, ByVal ItemId As Guid)

        Try

            ' An empty FlowId never returns here, so ItemId is always looked up for it.
            If Me._FlowId = FlowId AndAlso Not FlowId.Equals(Guid.Empty) Then
                Exit Sub
            End If

            Me._FlowId = FlowId

            If Me._FlowId.Equals(Guid.Empty) Then
                If ItemId.Equals(Guid.Empty) Then
                    Me.dg.Visible = False
                Else
                    ' An empty flow id falls back to the item's most recent flow. If Guid.Empty
                    ' comes back, the item has no flow and the grid stays hidden.
                    Dim LastFlowId As Guid = Syveza.SharedSession.Session.Flow.GetLastFlowByItemId(ItemId)
                    If LastFlowId.Equals(Guid.Empty) Then
                        Me.dg.Visible = False
                    Else
                        ' Storing the found id means a later call passing that same flow id is
                        ' skipped as already loaded.
                        Me._FlowId = LastFlowId
                        Call Me.LoadData()
                        Me.dg.Visible = True
                    End If
                End If
            Else
                Call Me.LoadData()
                Me.dg.Visible = True
            End If

        Catch ex As Exception
            ' _FlowId is cleared, so repeating the call with the same id retries the load.
            Syveza.SharedSession.Session.Exceptions.Report("ctrlFlowReplies.Initialize():" & ex.Message, ex)
            Me._FlowId = Guid.Empty
            Me.dg.DataSource = Nothing
        End Try

    End Sub

    Private Sub LoadData()
        ' Mono's grid regenerates its columns when its handle is created; the handle is made before binding.
        Dim handle As IntPtr = Me.dg.Handle
        ' Binding the first table raises DataBindingComplete, which builds the reply column. The
        ' column names used below must match that table's columns.
        Me.dg.DataSource = Syveza.SharedSession.Session.Flow.GetFlowReplies(Me._FlowId).Tables(0)
        ' FlowReply is hidden but still read after binding to fill the visible reply column.
        Me.dg.Columns.Item("FlowId").Visible = False
        Me.dg.Columns.Item("Flowreply").Visible = False
        Me.dg.Columns.Item("DocumentId").Visible = False
        Me.dg.Columns.Item("FlowProfileId").Visible = False
        Me.dg.Columns.Item("FlowIndex").Visible = False

        Me.dg.Columns("Replyname").HeaderText = Syveza.SharedSession.Session.Translate.GetText("USERLOGIN")
        Me.dg.Columns("Age").HeaderText = Syveza.SharedSession.Session.Translate.GetText("DAYS")
        Me.dg.Columns("recievedate").HeaderText = Syveza.SharedSession.Session.Translate.GetText("RECIEVED")
        Me.dg.Columns("replydate").HeaderText = Syveza.SharedSession.Session.Translate.GetText("REPLYDATE")
    End Sub

    Private Sub dg_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dg.DataBindingComplete

        ' The check stops a second reply column from being added when the grid is bound again.
        If Not Me.dg.Columns.Contains("reply") Then Me.dg.Columns.Add("reply", Syveza.SharedSession.Session.Translate.GetText("REPLY"))

        For Each r As DataGridViewRow In Me.dg.Rows
            ' A DBNull reply leaves the cell empty. A code of "1" shows the ACCEPTED text, "2"
            ' shows DECLINED, and any other code stays blank.
            If Not r.Cells("FlowReply").Value.Equals(DBNull.Value) Then
                Select Case r.Cells("FlowReply").Value.ToString
                    Case "1"
                        r.Cells("reply").Value = Syveza.SharedSession.Session.Translate.GetText("ACCEPTED")
                    Case "2"
                        r.Cells("Reply").Value = Syveza.SharedSession.Session.Translate.GetText("DECLINED")
                End Select
            End If
        Next

    End Sub

End Class
