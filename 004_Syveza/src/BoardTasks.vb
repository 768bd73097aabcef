''' <summary>
''' Empty class with only a parameterless constructor, holding no state.
''' </summary>
Public Class BoardTasks

  Public Sub New()

  End Sub

End Class
