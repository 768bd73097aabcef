''' <summary>
''' Window showing the rows of one table or view (ctrlDbExplorerShowGrid).
''' </summary>
Public Class frmDbExplorerShowGrid
    Inherits Form

    Friend WithEvents ct As New ctrlDbExplorerShowGrid With {.Dock = DockStyle.Fill}

    Public Sub New()
        Size = New Size(800, 500)
        Controls.Add(ct)
    End Sub

    Public Sub Initialize(ByVal Table As DataTable)
        Text = Table.TableName
        ct.Initialize(Table)
    End Sub
End Class
