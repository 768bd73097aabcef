' 011 lies inside the namespace Syveza, so a bare "Session" would name the class Syveza.Session before any
' Imports is read. This module sits in 011's own namespace, which is searched first, and gives the one
' shared session instead.
Friend Module SessionAccess
    Friend ReadOnly Property Session As Global.Syveza.Session
        Get
            Return Global.Syveza.SharedSession.Session
        End Get
    End Property
End Module
