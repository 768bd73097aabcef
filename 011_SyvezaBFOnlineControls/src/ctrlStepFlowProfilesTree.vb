''' <summary>
''' Shows step-flow profiles as a tree of group roots and reports the one the user picks. Initialize
''' fills the tree: first a catch-all root, then one root per non-blank flow group, then each
''' active, visible profile under the root keyed by its group name. Selecting a node stores its
''' profile in _Selected, and a double-click or Enter raises onSelected with it.
''' </summary>
Public Class ctrlStepFlowProfilesTree
    Public Event onSelected(ByVal p As Entities.StepflowProfile)

    Public Sub Initialize()
        LoadTree()
    End Sub

    Private _Selected As Entities.StepflowProfile
    Public ReadOnly Property Selected() As Entities.StepflowProfile
        Get
            Return _Selected
        End Get
    End Property


    Private Sub LoadTree()
        tree.Nodes.Clear()

        Dim nd As TreeNode = tree.Nodes.Add("[EMPTY]", "(" + SharedSession.Session.Translate.GetText("PROFILES") + ")")
        nd.ImageIndex = 0
        nd.SelectedImageIndex = 0

        For Each grp As String In SharedSession.Session.Flow.FlowGroups
            If Not grp.Trim = "" Then
                Dim gn As TreeNode = tree.Nodes.Add(grp, grp)
                gn.ImageIndex = 0
                gn.SelectedImageIndex = 0
            End If
        Next

        For Each prof As Entities.StepflowProfile In SharedSession.Session.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.UseCache)
            If prof.Active AndAlso prof.Visible Then
                ' Nodes.Item finds a node by key, and each group root was added with its name as
                ' key; a group name with no root, such as a blank one, gives Nothing, so that
                ' profile goes under the "[EMPTY]" root.
                Dim root As TreeNode = tree.Nodes.Item(prof.GroupName)
                If root Is Nothing Then root = tree.Nodes.Item("[EMPTY]")

                Dim gend As TreeNode = root.Nodes.Add(prof.Name)
                gend.Tag = prof
                gend.ImageIndex = 1
                gend.SelectedImageIndex = 1
            End If
        Next
    End Sub

    Private Sub tree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tree.AfterSelect
        ' Root nodes carry no Tag, so selecting one clears the selection instead of keeping the
        ' last profile.
        If Not e.Node.Tag Is Nothing Then
            _Selected = e.Node.Tag
        Else
            _Selected = Nothing
        End If
    End Sub

    Private Sub tree_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles tree.DoubleClick
        dblClickOrEnter()
    End Sub

    Private Sub dblClickOrEnter()
        If Not _Selected Is Nothing Then
            RaiseEvent onSelected(_Selected)
        End If
    End Sub

    Private Sub tree_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tree.KeyDown
        If e.KeyCode = Keys.Enter Then
            dblClickOrEnter()
        End If
    End Sub
End Class
