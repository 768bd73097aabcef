' Builds a browser for the invoice database's schema and lets the user open a table or view in a
' grid window. Initialize queries information_schema up front. It then fills the tree with a root
' node for the current database and Tables, Views and Procedures branches, and calls SetColumns to
' hang column nodes under each table and view. Each object node's ImageKey marks its kind, and its
' Tag holds the name to query; Tree_DoubleClick depends on both.
Imports Syveza.SharedSession

Public Class ctrlDbExplorer

    Public Sub Initialize()
        Dim ds As DataSet, ds1 As DataSet, ds2 As DataSet, dsc As DataSet
        ds = Session.Invoices.ExecuteSQL("select table_schema,Table_name from information_schema.tables where table_type='BASE TABLE' order by table_name")
        ds1 = Session.Invoices.ExecuteSQL("select table_schema,Table_name from information_schema.tables where table_type='VIEW' order by table_name")
        ds2 = Session.Invoices.ExecuteSQL("select specific_name as spname,routine_definition as code from information_schema.ROUTINES" & vbTab & "order by specific_name ")
        ' All columns of every table and view are loaded once, ordered by ordinal position, so
        ' SetColumns can filter this one set per object and list columns in their declared order.
        dsc = Session.Invoices.ExecuteSQL("select table_name,column_name,data_type from information_schema.columns order by ordinal_position")

        ' Clearing first lets Initialize run again to rebuild the tree without duplicating
        ' branches.
        Tree.Nodes.Clear()
        Dim n As TreeNode = Tree.Nodes.Add(Session.Invoices.CurrentDatabase.Displayname)
        n.ImageKey = "root"
        n.SelectedImageKey = "root"
        Dim n1 As TreeNode = n.Nodes.Add("Tables")
        n1.ImageKey = "table"
        n1.SelectedImageKey = "table"
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim nt As TreeNode = n1.Nodes.Add(dr("Table_name").ToString)
            nt.ImageKey = "table"
            nt.SelectedImageKey = "table"
            SetColumns(dr("Table_name").ToString, nt, dsc)
            ' Tag holds the bracket-quoted two-part name, e.g. schema dbo and table Invoice give
            ' [dbo].[Invoice], which Tree_DoubleClick appends to its SELECT.
            nt.Tag = QuoteName(dr("table_schema").ToString) & "." & QuoteName(dr("Table_name").ToString)
        Next

        Dim n22 As TreeNode = n.Nodes.Add("Views")
        n22.ImageKey = "view"
        n22.SelectedImageKey = "view"
        For Each dr As DataRow In ds1.Tables(0).Rows
            Dim nt As TreeNode = n22.Nodes.Add(dr("Table_name").ToString)
            nt.ImageKey = "view"
            nt.SelectedImageKey = "view"
            SetColumns(dr("Table_name").ToString, nt, dsc)
            nt.Tag = QuoteName(dr("table_schema").ToString) & "." & QuoteName(dr("Table_name").ToString)
        Next

        Dim n2 As TreeNode = n.Nodes.Add("Procedures")
        n2.ImageKey = "sp"
        n2.SelectedImageKey = "sp"
        For Each fr As DataRow In ds2.Tables(0).Rows
            Dim nt As TreeNode = n2.Nodes.Add(fr("spname").ToString)
            nt.ImageKey = "sp"
            nt.SelectedImageKey = "sp"
            nt.Tag = fr("spname").ToString
        Next

    End Sub

    ''' <summary>
    ''' Adds a "name (type)" child for each column row whose table name matches Tablename ignoring
    ''' case; the schema is not compared, and the whole column set is scanned on every call.
    ''' </summary>
    Private Sub SetColumns(ByVal Tablename As String, ByVal Node As TreeNode, ByVal Columns As DataSet)
        For Each dr As DataRow In Columns.Tables(0).Rows
            If dr("table_name").ToString.ToLower() = Tablename.ToLower() Then
                Dim n As TreeNode = Node.Nodes.Add(dr("column_name").ToString & " (" & dr("data_type").ToString & ")")
                n.SelectedImageKey = "column"
                n.ImageKey = "column"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Wraps the name in square brackets and doubles any closing bracket inside it, so a]b becomes
    ''' [a]]b].
    ''' </summary>
    Private Function QuoteName(ByVal Name As String) As String
        Return "[" & Name.Replace("]", "]]") & "]"
    End Function

    Private Sub Tree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tree.AfterSelect

    End Sub

    Private Sub Tree_DoubleClick(sender As Object, e As EventArgs) Handles Tree.DoubleClick
        Try
            ' Root, group and column nodes have no Tag, so double-clicking them does nothing.
            If Tree.SelectedNode.Tag Is Nothing Then Return
            ' The ImageKey set in Initialize picks the action: tables and views load every row of
            ' the tagged object into a new grid window, shown with this control as owner.
            Select Case Tree.SelectedNode.ImageKey
                Case "sp"
                Case "view"
                    Dim ds As DataSet = Session.Invoices.ExecuteSQL("select * from " & Tree.SelectedNode.Tag.ToString)
                    Dim Scr As New frmDbExplorerShowGrid
                    Scr.Initialize(ds.Tables(0))
                    Scr.Show(Me)
                Case "table"
                    Dim ds As DataSet = Session.Invoices.ExecuteSQL("select * from " & Tree.SelectedNode.Tag.ToString)
                    Dim Scr As New frmDbExplorerShowGrid
                    Scr.Initialize(ds.Tables(0))
                    Scr.Show(Me)
            End Select
        Catch ex As Exception
            ' Any failure, such as a query error, goes to the session's exception reporter instead
            ' of leaving the event handler.
            Session.Exceptions.Report("ctrlDbExplorer.Tree.DoubleClick():" & ex.Message, ex)
        End Try
    End Sub
End Class
