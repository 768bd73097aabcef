' Initialize builds a Document from the id and shared session, then sets it as pg.SelectedObject.
Imports Syveza.Entities

Public Class ctrlDocumentProperties

    Public Sub Initialize(ByVal DocId As Guid)
        Dim d As New Document(DocId, SharedSession.Session)
        pg.SelectedObject = d
    End Sub
End Class
