' Declares private id, parent id and name fields, each starting empty.
Namespace Entities
    Public Class Project
        Private _id As Guid = Guid.Empty
        Private _ParentId As Guid = Guid.Empty
        Private _Name As String = String.Empty
    End Class
End Namespace
