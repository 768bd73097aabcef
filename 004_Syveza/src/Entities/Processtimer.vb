' Times an external process for a document. The timer starts at construction, and when the process
' exits, which EnableRaisingEvents allows, the timer's Duration goes to the document's
' logPageView.
Imports System.Diagnostics
Namespace Entities
Public Class Processtimer
    Private _P As System.Diagnostics.Process
    Private _t As AtomTimer
    Private _d As Document
    Private _session As Session
    Public Sub New(ByVal p As Process, ByVal d As Document, ByRef ses As Session)
        _session = ses
        _t = New AtomTimer(_session)
        _d = d
        _t.Start()
        p.EnableRaisingEvents = True
        AddHandler p.Exited, AddressOf Exited
    End Sub
    Private Sub Exited(ByVal sender As Object, ByVal e As System.EventArgs)
        _t.Stop()
        _d.logPageView(0, _t.Duration)
        _t = Nothing
    End Sub
End Class
End Namespace
