' Holds the main menu tree and search form, both starting as Nothing.
Imports Syveza.Entities

Public Class WindowControls
    Public Property MainMenuTree As TreeView = Nothing
    Public Property SearchForm As Form = Nothing
End Class
