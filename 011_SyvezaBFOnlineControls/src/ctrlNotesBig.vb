''' <summary>
''' Declares an empty control class with no fields, methods or events.
''' </summary>
Public Class ctrlNotesBig
End Class
