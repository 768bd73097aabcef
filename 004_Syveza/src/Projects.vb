' Project collection whose Add and Remove have empty bodies and whose Item returns Nothing for
' every id.
Imports Syveza.Entities

Public Class Projects
    Public Sub New()

    End Sub

    Public Sub Add(ByVal p As Project)

    End Sub

    Public Sub Remove(ByVal p As Projects)

    End Sub

    Public Function Item(ByVal Id As Guid) As Project
        Return Nothing
    End Function
End Class
