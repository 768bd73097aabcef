''' <summary>
''' Declares a class whose body has no members.
''' </summary>
Public Class ctrlDatabaseGUI

End Class
