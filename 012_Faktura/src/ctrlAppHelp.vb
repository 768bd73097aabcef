''' <summary>
''' The help window's page: the manuals (configuration key PathToManuals) for the screen that asked.
''' </summary>
Public Class ctrlAppHelp
    Inherits UserControl

    Private ReadOnly _browser As New WebBrowser With {.Dock = DockStyle.Fill, .ScriptErrorsSuppressed = True}

    Public Sub New()
        Controls.Add(_browser)
    End Sub

    ''' <summary>Context is the name of the screen F1 was pressed on.</summary>
    Public Property Context As String = String.Empty

    Public Sub Initialize(ByVal Context As String)
        Me.Context = Context
        Dim manuals As String = Syveza.SharedSession.Session.Configuration.GetKeyValue("PathToManuals")
        If manuals <> "" Then _browser.Navigate(manuals)
    End Sub
End Class
