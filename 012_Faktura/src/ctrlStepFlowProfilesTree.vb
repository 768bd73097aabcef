' Lists active, visible step flow profiles in a tree under their flow group nodes, and raises
' onSelected with the chosen profile on double-click or Enter. AfterSelect keeps _Selected in step
' with the highlighted node, and because group nodes carry no Tag, choosing one clears it.
Imports Syveza.Entities
Imports Syveza.SharedSession


Public Class ctrlStepFlowProfilesTree

  Event onSelected(p As StepflowProfile)
  Public Sub Initialize()
    LoadTree()
  End Sub

  Private _Selected As Syveza.Entities.StepflowProfile
  Public ReadOnly Property Selected() As Syveza.Entities.StepflowProfile
    Get
      Return _Selected
    End Get
  End Property

  Private Sub LoadTree()
    tree.Nodes.Clear()
    ' The key "[EMPTY]" makes this root the fallback parent for profiles whose group name matches
    ' no group node.
    Dim t As TreeNode = tree.Nodes.Add("[EMPTY]", "(" & Session.Translate.GetText("PROFILES") & ")")
    t.ImageIndex = 0
    t.SelectedImageIndex = 0

    For Each G As String In Session.Flow.FlowGroups()
      Dim N As String = G.ToString
      If N.Trim <> "" Then
        Dim n1 As TreeNode = tree.Nodes.Add(N, N)
        n1.ImageIndex = 0
        n1.SelectedImageIndex = 0
      End If
    Next
    For Each f In Session.Flow.GetStepFlowProfiles(Syveza.Enumerations.CollectionLoadOption.Default)
      If f.Active = True AndAlso f.Visible = True Then
        ' The key lookup searches only top-level nodes and returns Nothing for an unknown group,
        ' so such profiles go under [EMPTY].
        Dim n As TreeNode = tree.Nodes(f.GroupName)
        If n Is Nothing Then n = tree.Nodes("[EMPTY]")
        Dim nS As TreeNode = n.Nodes.Add(f.Name)
        nS.Tag = f
        nS.ImageIndex = 1
        nS.SelectedImageIndex = 1
      End If
    Next

  End Sub

  Private Sub tree_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tree.AfterSelect
    If Not (e.Node.Tag Is Nothing) Then
      _Selected = CType(e.Node.Tag, Syveza.Entities.StepflowProfile)
    Else
      _Selected = Nothing
    End If
  End Sub

  Private Sub tree_DoubleClick(sender As Object, e As System.EventArgs) Handles tree.DoubleClick
    dblClickOrEnter()
  End Sub

  Private Sub dblClickOrEnter()
    ' Does nothing while a group node is highlighted, since _Selected is then Nothing.
    If Not _Selected Is Nothing Then RaiseEvent onSelected(_Selected)
  End Sub

  Private Sub tree_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tree.KeyDown
    If e.KeyCode = Keys.Enter Then
      dblClickOrEnter()
    End If
  End Sub
End Class
