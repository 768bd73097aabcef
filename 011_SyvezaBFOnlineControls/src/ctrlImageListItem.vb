''' <summary>
''' Shows one document in ctDoc with a translated delete button; pressing it raises onDelete with
''' this item and its id so the owner can act on it.
''' </summary>
Public Class ctrlImageListItem

    Private _docId As Guid = Guid.Empty

    'Event deleting the document
    Public Event onDelete(Sender As ctrlImageListItem, docId As Guid)

    Public Sub Initialize(DocId As Guid)
        _docId = DocId

        ctDoc.Initialize(Guid.NewGuid)
        ctDoc.ShowDocument(DocId)

        btnDelete.Text = SharedSession.Session.Translate.GetText("DELETE")
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        RaiseEvent onDelete(Me, _docId)
    End Sub

    ''' <summary>
    ''' Also runs when the owner disposes the item after a delete.
    ''' </summary>
    Private Sub ctrlImageListItem_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ctDoc.ClearCache()
    End Sub
End Class
