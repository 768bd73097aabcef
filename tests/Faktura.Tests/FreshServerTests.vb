Imports Faktura
Imports Syveza

''' <summary>
''' The test classes against the server stand-in with fresh data for each test, signed in to company
''' 10001 as Anna; the workspace a test opens is closed with the server.
''' </summary>
Public MustInherit Class FreshServerTests
    Implements IDisposable

    Protected ReadOnly Srv As New Server
    Protected ReadOnly S As Session
    Protected Screen As Form

    Protected Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        S = Srv.SignIn(Server.Anna, Server.AnnaPassword)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Screen?.Dispose()
        Srv.Dispose()
    End Sub

    ''' <summary>The company's workspace, opened as 010's company selection opens it, on a form.</summary>
    Protected Function Workspace() As MasterControl_Invoices
        Dim m As MasterControl_Invoices = Nothing
        Screen = OpenWorkspace(m, 1200, 800)
        Return m
    End Function

    ''' <summary>Runs act on the next modal window of type T once it is shown.</summary>
    Protected Shared Sub OnDialog(Of T As Form)(act As Action(Of T))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                   If f Is Nothing Then Return
                                   timer.Dispose()
                                   act(f)
                               End Sub
        timer.Start()
    End Sub
End Class
