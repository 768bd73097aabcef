' Pairs an item's Guid with the colour mark set on it; a new instance holds Guid.Empty and the
' Blank mark until both are assigned.
Namespace Entities
Public Class ItemMark
    Private _Mark As ItemMarkColor = ItemMarkColor.Blank
    Private _ItemId As Guid = Guid.Empty

    Public Property ItemId() As Guid
        Get
            Return _ItemId
        End Get
        Set(ByVal value As Guid)
            _ItemId = value
        End Set
    End Property
    Public Property MarkColor() As ItemMarkColor
        Get
            Return _Mark
        End Get
        Set(ByVal value As ItemMarkColor)
            _Mark = value
        End Set
    End Property
End Class
End Namespace
