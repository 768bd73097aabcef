''' <summary>
''' A web page shown in the main area for a menu item of type URL.
''' </summary>
Public Class ctrlShowURL
    Inherits UserControl

    Private ReadOnly _browser As New WebBrowser With {.Dock = DockStyle.Fill, .ScriptErrorsSuppressed = True}

    Public Sub New()
        Controls.Add(_browser)
    End Sub

    ''' <summary>The address last navigated to, so the main area can reuse this browser for it.</summary>
    Public Property LastUrl As String = String.Empty

    Public Sub NavigateTo(ByVal Url As String)
        LastUrl = Url
        Try
            _browser.Navigate(Url)
        Catch ex As Exception
            Syveza.SharedSession.Session.Exceptions.Report("ctrlShowURL.NavigateTo(" & Url & "):" & ex.Message, ex)
        End Try
    End Sub
End Class
