''' <summary>
''' Declares an empty control class with no members of its own.
''' </summary>
Public Class ctrlMasterSearch

End Class
