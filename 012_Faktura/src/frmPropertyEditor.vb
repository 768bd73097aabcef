''' <summary>
''' Dialog that shows an object in a property grid; SelectedObject returns whatever object the grid
''' currently holds.
''' </summary>
Public Class frmPropertyEditor
    Public Sub Initialize(ByVal Item As Object)
        pGrid.SelectedObject = Item
    End Sub

    Public ReadOnly Property SelectedObject As Object
        Get
            Return pGrid.SelectedObject
        End Get
    End Property
End Class
