''' <summary>
''' Displays a supplied DataTable by binding it to the dg grid.
''' </summary>
Public Class ctrlDbExplorerShowGrid

    Public Sub Initialize(ByVal Table As DataTable)
        dg.DataSource = Table
    End Sub
End Class
