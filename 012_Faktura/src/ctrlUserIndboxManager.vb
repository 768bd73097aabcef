''' <summary>
''' Declares a User field and an Initialize method that accepts a User.
''' </summary>
Public Class ctrlUserIndboxManager

  Dim _user As Syveza.Entities.User = Nothing

  Public Sub Initialize(User As Syveza.Entities.User)
    If User Is Nothing Then

    End If


  End Sub


End Class
