''' <summary>
''' Shows CtrlGlobalUserGlobalCalendar1 in a form, and Initialize only forwards setup to that
''' control.
''' </summary>
Public Class frmGlobalUsersGlobalCalendar

    Sub Initialize()
        CtrlGlobalUserGlobalCalendar1.Initialize()
    End Sub

    Private Sub frmGlobalUsersGlobalCalendar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
