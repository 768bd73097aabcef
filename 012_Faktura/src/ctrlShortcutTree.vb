' A flat shortcut list built from the shared main menu tree: initialize walks the tree and adds
' each node's Tag to the list box lb. Picking an entry by double-click or Enter finds the menu
' node whose key equals the entry's Id, selects it in the main tree and raises onClose.
Imports Syveza.Entities

Public Class ctrlShortcutTree

    Public Event onClose()
    Private _Selectednode As TreeMenuItem = Nothing

    Public Sub initialize()
        DrawTree()
    End Sub

    Public Sub New()
        ' Dette kald er krævet af designeren.
        InitializeComponent()

        ' Tilføj eventuelle initialiseringer efter InitializeComponent().
    End Sub

    Private Sub DrawTree(Optional ByVal Parent As TreeNode = Nothing)
        If Syveza.SharedSession.Session.WindowControls.MainMenuTree Is Nothing Then
            Exit Sub
        End If


        Dim nodes As TreeNodeCollection
        If Parent Is Nothing Then
            nodes = Syveza.SharedSession.Session.WindowControls.MainMenuTree.Nodes
        Else
            nodes = Parent.Nodes
        End If

        ' Top-level nodes are added after their descendants, deeper nodes before theirs: root A
        ' with child B, which has child C, lists B, C, A.
        For Each node As TreeNode In nodes
            If Parent Is Nothing Then
                If node.Nodes.Count > 0 Then
                    DrawTree(node)
                End If

                lb.Items.Add(node.Tag)
            Else
                lb.Items.Add(node.Tag)

                If node.Nodes.Count > 0 Then
                    DrawTree(node)
                End If
            End If
        Next

    End Sub

    Private Sub lb_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb.DoubleClick
        SetSelected()
    End Sub

    Private Sub lb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lb.KeyDown
        If e.KeyCode = Keys.Enter Then
            SetSelected()
        End If
    End Sub

    Private Sub SetSelected()
        If Syveza.SharedSession.Session.WindowControls.MainMenuTree Is Nothing Then
            Exit Sub
        End If

        Dim cNode As TreeMenuItem = _Selectednode
        If cNode Is Nothing Then
            Exit Sub
        End If

        ' Find searches all levels for nodes whose Name equals the Id text; when several match,
        ' the last one stays selected, and when none do, onClose still fires.
        For Each tN As TreeNode In Syveza.SharedSession.Session.WindowControls.MainMenuTree.Nodes.Find(cNode.Id.ToString, True)
            Syveza.SharedSession.Session.WindowControls.MainMenuTree.SelectedNode = tN
        Next

        RaiseEvent onClose()

    End Sub

    Private Sub lb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb.SelectedIndexChanged
        ' Remembers the last chosen entry for SetSelected, which acts on it rather than reading lb
        ' directly.
        _Selectednode = lb.SelectedItem
    End Sub
End Class
