' Builds a WinForms tree of menu items from the shared session, keeping only items whose VIEW
' permission allows it. Selecting a node opens that item through the session's invoice handling,
' or brings up a single shared search window. Initialize subscribes to session events and loads
' the tree, and onLogOut detaches the same handlers and stops the refresh timer, so the two must
' be called as a pair. Node captions with row counts are refreshed on worker threads, started by a
' timer tick, the refresh menu entry or session events, and written back on the UI thread through
' SetNodeText. _LastItem stops an unchanged view from reopening, and _FirstItem holds the node
' that SelectDefaultNode selects.
Imports Syveza.Entities

Public Class ctrlMenuTree
    ''' <summary>
    ''' Last item passed to TreeMenuClick, and the target of the properties and permissions context
    ''' commands. SendSelected skips reopening a non-folder item equal to it, so setting it to
    ''' Nothing forces the next selection to reload.
    ''' </summary>
    Private _LastItem As Syveza.Entities.TreeMenuItem = Nothing
    ''' <summary>
    ''' Node chosen during loading for SelectDefaultNode. When several items match, the last one
    ''' reached in depth-first load order wins.
    ''' </summary>
    Private _FirstItem As TreeNode = Nothing
    ''' <summary>
    ''' Held by the UI-thread part of SetCaptions() for the whole caption pass.
    ''' </summary>
    Private _ThreadLock As New Object
    Private _SearchForm As frmSuperSearch = Nothing
    ''' <summary>
    ''' When non-empty, it is compared case-insensitively with each item's ViewName during loading
    ''' and takes precedence over the saved start node Id. It must be set before Initialize to have
    ''' any effect.
    ''' </summary>
    Public Property SelectedViewName As String

    ''' <summary>
    ''' Delegates for Tree.Invoke, used to re-enter SetCaptions and SetNodeText on the thread that
    ''' owns the tree.
    ''' </summary>
    Private Delegate Sub dlgSub()
    Private Delegate Sub dlgSetNodeText(node As TreeNode, Text As String)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each call adds the handlers again, so it should run once per session; a second call without
    ''' onLogOut would make each event run its handler twice.
    ''' </summary>
    Public Sub Initialize()
        Try
            ' Language changes, row-count reloads and document assignment all lead to the same
            ' background caption refresh.
            AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptionsFromThread
            AddHandler SharedSession.Session.Invoices.onReloadTreeMenuRowCounts, AddressOf SetCaptionsFromThread
            AddHandler SharedSession.Session.Invoices.onForceReloadMenuTreeItem, AddressOf ForceReloadMenuTreeItem
            AddHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
            AddHandler SharedSession.Session.Flow.onDocumentAssigned, AddressOf SetCaptionsFromThread
            AddHandler SharedSession.Session.Invoices.onLogout, AddressOf onLogOut
            LoadTree()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.Initialize():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub SetFocus()
        Me.Tree.Select()
    End Sub

    ''' <summary>
    ''' Removes exactly the handlers added in Initialize, including this one from onLogout, and
    ''' stops the recount timer so no further ticks start refresh threads.
    ''' </summary>
    Public Sub onLogOut()
        Try
            RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptionsFromThread
            RemoveHandler SharedSession.Session.Invoices.onReloadTreeMenuRowCounts, AddressOf SetCaptionsFromThread
            RemoveHandler SharedSession.Session.Invoices.onForceReloadMenuTreeItem, AddressOf ForceReloadMenuTreeItem
            RemoveHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
            RemoveHandler SharedSession.Session.Flow.onDocumentAssigned, AddressOf SetCaptionsFromThread
            RemoveHandler SharedSession.Session.Invoices.onLogout, AddressOf onLogOut
            UpdateFolderCountTimer.Stop()
            UpdateFolderCountTimer.Enabled = False
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.onlogout():" & ex.Message, ex)
        End Try
    End Sub


    Private Sub LoadTree()
        Try
            SharedSession.Session.Invoices.DebugMessage("ctrlTree", "LoadTree")
            Me.Tree.Nodes.Clear()

            ' The user's saved start node takes priority, with the configured START_TREE_NODE as
            ' fallback; it is compared with item Ids as strings. Tree_AfterSelect writes this
            ' setting, so the last selected node becomes the next start.
            Dim Start As String = SharedSession.Session.UserSettings.GetSetting("USER_START_TREE_NODE", SharedSession.Session.Configuration.GetKeyValue("START_TREE_NODE")).Value

            ' READONLY is read once and stamped onto RowsReadOnly of every loaded item.
            Dim [ReadOnly] As Boolean = DirectCast(SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY"), AccessProfile).Execute

            Dim item As Syveza.Entities.TreeMenuItem
            ' Items from AsCollection(True) become root nodes; their children come from Submenues
            ' in LoadSubNodes.
            For Each item In SharedSession.Session.TreeMenuItems.AsCollection(True)
                ' An item without VIEW permission is skipped together with its whole subtree,
                ' because LoadSubNodes runs only for items that are added.
                If CType(item.Permissions("VIEW"), AccessProfile).Execute Then
                    ' The node key is the item Id string and the text is the label after
                    ' ParseValues; captions with counts are applied later by
                    ' SetCaptionsFromThread.
                    Dim node As System.Windows.Forms.TreeNode = Me.Tree.Nodes.Add(item.Id.ToString, SharedSession.Session.Invoices.ParseValues(item.Label))
                    node.Tag = item
                    item.RowsReadOnly = [ReadOnly]
                    If item.TreeExpand = True Then
                        ' EnsureVisible expands the node's parents and scrolls to it; it does not
                        ' expand the node itself.
                        node.EnsureVisible()
                    End If
                    ' In order of precedence we first check for SelectedViewName and if there is one then we take it
                    If Not String.IsNullOrEmpty(SelectedViewName) Then
                        If SelectedViewName.Equals(item.ViewName, StringComparison.OrdinalIgnoreCase) Then
                            _FirstItem = node
                        End If
                    Else
                        If Start.Equals(item.Id.ToString, StringComparison.OrdinalIgnoreCase) Then
                            _FirstItem = node
                        End If
                    End If
                    ' Search items get image 3 for both the normal and selected state, so the icon
                    ' stays the same when the node is selected.
                    If item.Action.Equals("Search", StringComparison.OrdinalIgnoreCase) Then
                        node.SelectedImageIndex = 3
                        node.ImageIndex = 3
                    End If
                    LoadSubNodes(item, node, Start, [ReadOnly])
                End If
            Next

            ' Publishes the tree through WindowControls for other code in the session.
            SharedSession.Session.WindowControls.MainMenuTree = Me.Tree

            SetCaptionsFromThread()
            ' Starts the periodic row-count refresh; ClearCache and onLogOut switch it off.
            UpdateFolderCountTimer.Enabled = True

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.LoadTree(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first recursion that applies LoadTree's per-item rules to each level below Parent. An
    ''' exception stops the remaining siblings at the level where it happens and is reported here.
    ''' </summary>
    Private Sub LoadSubNodes(Parent As Syveza.Entities.TreeMenuItem, Owner As TreeNode, Start As String, [ReadOnly] As Boolean)
        Try
            Dim item As Syveza.Entities.TreeMenuItem
            For Each item In SharedSession.Session.TreeMenuItems.Submenues(Parent.Id)
                If CType(item.Permissions("VIEW"), AccessProfile).Execute Then
                    Dim node As TreeNode = Owner.Nodes.Add(item.Id.ToString, SharedSession.Session.Invoices.ParseValues(item.Label))
                    node.Tag = item
                    item.RowsReadOnly = [ReadOnly]
                    If item.TreeExpand = True Then
                        node.EnsureVisible()
                    End If
                    If Not String.IsNullOrEmpty(SelectedViewName) Then
                        If SelectedViewName.Equals(item.ViewName, StringComparison.OrdinalIgnoreCase) Then
                            _FirstItem = node
                        End If
                    Else
                        If Start.Equals(item.Id.ToString, StringComparison.OrdinalIgnoreCase) Then
                            _FirstItem = node
                        End If
                    End If

                    If item.Action.Equals("Search", StringComparison.OrdinalIgnoreCase) Then
                        node.SelectedImageIndex = 3
                        node.ImageIndex = 3
                    End If
                    LoadSubNodes(item, node, Start, [ReadOnly])
                End If
            Next
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("TreeLoadSubnodes(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Setting SelectedNode raises AfterSelect, which saves the start node and opens the item
    ''' through SendSelected. It does nothing until LoadTree has found a matching node.
    ''' </summary>
    Public Sub SelectDefaultNode()
        Try
            If _FirstItem IsNot Nothing Then
                Me.Tree.SelectedNode = _FirstItem
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.SelectDefaultNode(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Disables both the tree and the recount timer, and forgets _LastItem so the next selection
    ''' reloads even if it is the same item.
    ''' </summary>
    Private Sub ClearCache()
        Try
            UpdateFolderCountTimer.Enabled = False
            Tree.Enabled = False
            _LastItem = Nothing
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.ClearCache():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search where each level selects a match among its own children. For a grandchild
    ''' match, the root loop recurses into the root, that call recurses into the child, and the
    ''' child-level loop finds the node and sets SelectedNode.
    ''' </summary>
    Private Sub SelectMenuItemById(MenuId As Guid, Optional Parent As TreeNode = Nothing)
        Try
            Dim node As TreeNode = Nothing
            If Parent Is Nothing Then
                For Each rootnode As TreeNode In Tree.Nodes
                    Dim mnu As Syveza.Entities.TreeMenuItem = rootnode.Tag
                    If mnu.Id.Equals(MenuId) Then
                        node = rootnode
                        Exit For
                    Else
                        If rootnode.Nodes.Count > 0 Then
                            SelectMenuItemById(MenuId, rootnode)
                        End If
                    End If
                Next
            Else
                For Each sub_node As TreeNode In Parent.Nodes
                    Dim mnu As Syveza.Entities.TreeMenuItem = sub_node.Tag
                    If mnu.Id.Equals(MenuId) Then
                        node = sub_node
                        Exit For
                    Else
                        If sub_node.Nodes.Count > 0 Then
                            SelectMenuItemById(MenuId, sub_node)
                        End If
                    End If
                Next
            End If
            If node IsNot Nothing Then
                Tree.SelectedNode = node
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.SelectMenuItemById():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing _LastItem defeats the same-item check in SendSelected, so the current selection is
    ''' reopened.
    ''' </summary>
    Private Sub ForceReloadMenuTreeItem()
        Try
            _LastItem = Nothing
            SendSelected()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.ForceReloadMenuTreeItem():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the selected Id as the next start node and unlocks all invoice items before the new
    ''' selection is opened.
    ''' </summary>
    Private Sub Tree_AfterSelect(Sender As Object, Argument As TreeViewEventArgs) Handles Tree.AfterSelect
        Try
            If Argument.Node IsNot Nothing Then
                SharedSession.Session.UserSettings.SetValue("USER_START_TREE_NODE", CType(Argument.Node.Tag, Syveza.Entities.TreeMenuItem).Id.ToString)
            End If
            SharedSession.Session.Invoices.UnLockAllItems()
            SendSelected()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.Tree_AfterSelect: " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Called off the UI thread, it re-invokes itself synchronously through Tree.Invoke. Root nodes
    ''' are reset to their plain Label without a count, while descendants get LabelWithCount through
    ''' the overload.
    ''' </summary>
    Private Sub SetCaptions()
        If Me.Disposing Then
            Exit Sub
        End If
        Try
            If Tree.InvokeRequired Then
                ' Invoke blocks the calling thread until the UI thread has finished the whole
                ' pass.
                Tree.Invoke(New dlgSub(AddressOf SetCaptions))
            Else
                SyncLock _ThreadLock
                    Try
                        EgenskaberToolStripMenuItem.Text = SharedSession.Session.Translate.GetText("PROPERTIES")
                        btnUpdateRowCounts.Text = SharedSession.Session.Translate.GetText("REFRESH")
                        PermissionsToolStripMenuItem.Text = SharedSession.Session.Translate.GetText("PERMISSIONS")

                        For Each node As TreeNode In Tree.Nodes
                            Dim item As Syveza.Entities.TreeMenuItem = node.Tag
                            If node.Text <> item.Label Then
                                node.Text = item.Label
                            End If
                            If node.Nodes.Count > 0 Then
                                SetCaptions(node)
                            End If
                        Next
                        ' Turning Enabled off and on restarts the interval, so the next tick comes
                        ' a full interval after this refresh.
                        If UpdateFolderCountTimer.Enabled Then
                            UpdateFolderCountTimer.Enabled = False
                            UpdateFolderCountTimer.Enabled = True
                        End If
                    Catch ex As Exception
                        SharedSession.Session.Exceptions.Report("ctrlMenuTree.SetCaptions(SyncLock):" & ex.Message, ex)
                    End Try
                End SyncLock

            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.SetCaptions():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every descendant of Item to LabelWithCount through SetNodeText, which also works when
    ''' called from a worker thread.
    ''' </summary>
    Private Sub SetCaptions(Item As TreeNode)
        Try
            If Item Is Nothing Then Exit Sub
            For Each node As TreeNode In Item.Nodes
                Dim mnuitem As Syveza.Entities.TreeMenuItem = node.Tag
                SetNodeText(node, mnuitem.LabelWithCount)
                If node.Nodes.Count > 0 Then
                    SetCaptions(node)
                End If
            Next
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.SetCaptions():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only one search window is kept in WindowControls.SearchForm. A later request restores,
    ''' activates and raises the existing form instead of creating another.
    ''' </summary>
    Private Sub ShowSearchForm()
        Try
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If SharedSession.Session.WindowControls.SearchForm Is Nothing Then
                Dim frm As New frmSuperSearch()
                frm.Activate()
                frm.Initialize("ALL")
                frm.Show(Me)
                SharedSession.Session.WindowControls.SearchForm = frm
            Else
                SharedSession.Session.WindowControls.SearchForm.WindowState = FormWindowState.Normal
                SharedSession.Session.WindowControls.SearchForm.Activate()
                SharedSession.Session.WindowControls.SearchForm.BringToFront()
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("TreeMenu.ShowSearchform()", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no node is selected. The search path returns before the final cursor
    ''' reset, so ShowSearchForm resets the cursor itself.
    ''' </summary>
    Private Sub SendSelected()
        Try
            If Tree.SelectedNode Is Nothing Then Exit Sub

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim selected As Syveza.Entities.TreeMenuItem = Tree.SelectedNode.Tag

            ' An exact-case "SEARCH" action opens the search window and clears _LastItem instead
            ' of opening a view.
            If selected.Action = "SEARCH" Then
                _LastItem = Nothing
                ShowSearchForm()
                Exit Sub
            End If
            ' The security context is switched to the selected item before TreeMenuClick runs.
            SharedSession.Session.AccessControl.SecurityContext = selected.Id

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' A folder reruns TreeMenuClick and clears the document pane every time, even when
            ' reselected. Any other type opens only when it differs from _LastItem: selecting view
            ' A twice opens it once. The open is timed and reported as "Open View".
            Select Case selected.MenuType.ToUpper
                Case "FOLDER"
                    _LastItem = selected
                    SharedSession.Session.Invoices.TreeMenuClick(_LastItem)
                    SharedSession.Session.Invoices.DisplayNoDocument()
                Case Else
                    If Not selected.Equals(_LastItem) Then
                        Dim Timer As New Syveza.Entities.AtomTimer(SharedSession.Session)

                        Timer.Start()
                        _LastItem = selected

                        SharedSession.Session.Invoices.TreeMenuClick(_LastItem)
                        Timer.Stop()
                        SharedSession.Session.Invoices.AtomTimerElapsed("Open View", _LastItem.Action, Timer.Duration)
                        Timer = Nothing
                    End If
            End Select

            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.SendSelected():" & ex.Message, ex)
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the properties dialog modally for _LastItem, so nothing happens until an item has been
    ''' opened.
    ''' </summary>
    Private Sub EgenskaberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EgenskaberToolStripMenuItem.Click
        Try
            If _LastItem Is Nothing Then Exit Sub
            Dim frm As New frmProperties_TreeMenuItem
            frm.Initialize(_LastItem)
            frm.ShowDialog(Me)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.EgenskaberToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnUpdateRowCounts_Click(sender As Object, e As EventArgs) Handles btnUpdateRowCounts.Click
        Try
            SetCaptionsFromThread()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.btnUpdateRowCounts_Click():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The permissions entry needs EDITPERMISSIONS. The Egenskaber entry stays hidden unless the
    ''' current user's Id equals the hard-coded Guid.
    ''' </summary>
    Private Sub ctxTree_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxTree.Opening
        Try
            EgenskaberToolStripMenuItem.Visible = False
            PermissionsToolStripMenuItem.Visible = CType(SharedSession.Session.AccessControl.Permissions.GetPermission("EDITPERMISSIONS"), AccessProfile).Execute

            If SharedSession.Session.GlobalUsers.Current IsNot Nothing Then
                If SharedSession.Session.GlobalUsers.Current.Id = New Guid("02231447-da94-42c5-aa0e-1806a82f24b1") Then
                    EgenskaberToolStripMenuItem.Visible = True
                End If
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.ctxTree_Opening():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick starts a foreground thread, which in turn starts the caption thread; foreground
    ''' threads keep the process alive until they finish.
    ''' </summary>
    Private Sub UpdateFolderCountTimer_Tick(sender As Object, e As EventArgs) Handles UpdateFolderCountTimer.Tick
        Try
            Dim tmr As System.Threading.Thread
            tmr = New System.Threading.Thread(AddressOf SetCaptionsFromThread)
            tmr.Name = "UpdateTreeMenu"
            tmr.IsBackground = False
            tmr.Start()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.UpdateFolderCountTimer():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the TREE_CTX_* keys, which differ from the keys SetCaptions uses for the same three
    ''' entries.
    ''' </summary>
    Private Sub SetMenuCaptions()
        btnUpdateRowCounts.Text = SharedSession.Session.Translate.GetText("TREE_CTX_UPDATEROWCOUNT")
        PermissionsToolStripMenuItem.Text = SharedSession.Session.Translate.GetText("TREE_CTX_PERMISSION")
        EgenskaberToolStripMenuItem.Text = SharedSession.Session.Translate.GetText("TREE_CTX_PROPERTIES")
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and reads Tree.Nodes directly; all writes go through SetNodeText.
    ''' Unlike SetCaptions(), root nodes also get LabelWithCount.
    ''' </summary>
    Private Sub SetCaptionsThread()
        Try
            If Tree.IsDisposed Then Exit Sub
            For Each node As TreeNode In Tree.Nodes
                If node IsNot Nothing Then
                    Dim item As Syveza.Entities.TreeMenuItem = node.Tag
                    If node.Text <> item.LabelWithCount Then
                        SetNodeText(node, item.LabelWithCount)
                    End If
                    ' A root whose text is the literal "SEARCH" is replaced with its translation.
                    If node.Text = "SEARCH" Then
                        SetNodeText(node, SharedSession.Session.Translate.GetText("SEARCH"))
                    End If
                    If node.Nodes.Count > 0 Then
                        SetCaptions(node)
                    End If
                End If
            Next
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.SetCaptionsFromThread():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each call starts a new thread, and nothing here serialises overlapping refreshes.
    ''' </summary>
    Private Sub SetCaptionsFromThread()
        Dim t As New System.Threading.Thread(AddressOf SetCaptionsThread)
        t.Start()
    End Sub

    ''' <summary>
    ''' Off the UI thread, it re-invokes itself synchronously and skips nodes whose current text has
    ''' fewer than two characters, so a node showing "A" is not updated from a worker thread. On the
    ''' UI thread, it writes only changed text and then translates a literal "SEARCH".
    ''' </summary>
    Private Sub SetNodeText(Node As TreeNode, Text As String)
        If Tree.IsDisposed Then Exit Sub
        If Tree.InvokeRequired Then
            Try
                If Node.Text.Length < 2 Then Exit Sub
                Dim d As New dlgSetNodeText(AddressOf SetNodeText)
                Dim e As Object() = {Node, Text}
                Tree.Invoke(d, e)
            Catch ex As Exception
                SharedSession.Session.Exceptions.Report("ctrlMenuTree.SetNodeText(Invoke-Text=" & Text & "):" & ex.Message, ex)
            End Try
        Else
            Try
                If Node Is Nothing Then Exit Sub
                If Node.Text <> Text Then Node.Text = Text
                If Node.Text = "SEARCH" Then
                    Node.Text = SharedSession.Session.Translate.GetText("SEARCH")
                End If

            Catch ex As Exception
                SharedSession.Session.Exceptions.Report("ctrlMenuTree.SetNodeText(Invoked-Text=" & Text & "):" & ex.Message, ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works on _LastItem. When that is empty, it falls back to the selected node only if its
    ''' action is exactly "SEARCH", and stores that item in _LastItem for later clicks.
    ''' </summary>
    Private Sub PermissionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PermissionsToolStripMenuItem.Click
        Try
            If _LastItem Is Nothing Then
                If Tree.SelectedNode Is Nothing Then Exit Sub
                If Tree.SelectedNode.Tag Is Nothing Then Exit Sub
                Dim selected As Syveza.Entities.TreeMenuItem = Tree.SelectedNode.Tag
                If selected Is Nothing Then Exit Sub
                If selected.Action = "SEARCH" Then
                    _LastItem = selected
                Else
                    Exit Sub
                End If
            End If

            Dim frm As New frmObjectPermissions
            frm.Initialize(_LastItem.Id)
            frm.Text = _LastItem.Label
            frm.ShowDialog(Me)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlMenuTree.PermissionsToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the action of the clicked node but stores the selected node's item;
    ''' Tree_NodeMouseClick selects the clicked node first, so both are the same node. Exceptions
    ''' are ignored here.
    ''' </summary>
    Private Sub nodeShowSearch(node As TreeNode)
        Try
            If node Is Nothing Then Exit Sub

            Dim selected As Syveza.Entities.TreeMenuItem = node.Tag

            If selected.Action = "SEARCH" Then
                Dim selected_ As Syveza.Entities.TreeMenuItem = Tree.SelectedNode.Tag
                _LastItem = selected_
                ShowSearchForm()
                Exit Sub
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Setting SelectedNode raises AfterSelect only when the selection changes. Left-clicking an
    ''' already selected search node still reopens the search window through nodeShowSearch.
    ''' </summary>
    Private Sub Tree_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles Tree.NodeMouseClick
        Try
            Tree.SelectedNode = e.Node
            If e.Button = Windows.Forms.MouseButtons.Left Then
                nodeShowSearch(e.Node)
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("TreeNodeMouseClick()", ex)
        End Try
    End Sub
End Class
