' Shows the current user's display name once Initialize is called.
Imports Syveza.SharedSession

Public Class frmWatermark

    Public Sub Initialize()
        Me.lblName.Text = Session.Users.CurrentUser.DisplayName

    End Sub
End Class
