''' <summary>
''' The renderer the main menu draws with.
''' </summary>
Public Class FutMenuStripRenderClass
    Inherits ToolStripProfessionalRenderer
End Class
