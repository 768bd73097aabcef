''' <summary>
''' Shows one ctrlImageListItem per document id in the Flow panel, passes each item's delete request
''' on through onDelete, and then removes and disposes that item.
''' </summary>
Public Class ctrlImageList

    Public Event onDelete(id As Guid)

    Public Sub Initialize(Ids As List(Of Guid))
        Me.Cursor = Cursors.WaitCursor

        For Each doc As Guid In Ids
            Dim ctrlDoc As ctrlImageListItem = New ctrlImageListItem

            ctrlDoc.Initialize(doc)
            Flow.Controls.Add(ctrlDoc)
            ctrlDoc.Visible = True

            ' Pressing an item's delete button ends in onDeleteHandler, which forwards only the
            ' id.
            AddHandler ctrlDoc.onDelete, AddressOf onDeleteHandler
        Next

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub onDeleteHandler(Sender As ctrlImageListItem, Id As Guid)
        RaiseEvent onDelete(Id)
        ' Remove does not dispose Sender, so it is disposed explicitly once removed.
        Flow.Controls.Remove(Sender)
        Sender.Dispose()
    End Sub

    Private Sub Flow_MouseEnter(sender As Object, e As EventArgs) Handles Flow.MouseEnter
        Flow.Select()
    End Sub

End Class
