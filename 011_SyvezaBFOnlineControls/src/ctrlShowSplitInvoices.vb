''' <summary>
''' Declares this class with no members of its own.
''' </summary>
Public Class ctrlShowSplitInvoices

End Class
