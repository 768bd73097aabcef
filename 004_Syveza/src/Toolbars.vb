' Holds the main tool strip and menu strip, both Nothing until assigned.
Imports System.Windows

Public Class Toolbars
    Public MainToolbar As Windows.Forms.ToolStrip = Nothing
    Public MainMenu As Windows.Forms.MenuStrip = Nothing
End Class
