' Hosts the ctUser control in a form for a single User. Initialize scales the form, keeps the
' passed User and returns the control's own Initialize result to the caller. The control sets the
' form caption through onDisplaynameChange and closes the form through onClose.
Imports Syveza.Entities
Imports SyveZa.BatchFlow4.Controls.Helpers

Public Class frmUser
    Private _User As User = Nothing
    Public Function Initialize(ByRef User As User) As Boolean
        Call FormHelper.SizeToScale(Me)
        Me._User = User
        Return ctUser.Initialize(Me._User)
    End Function
    Private Sub ctUser_onClose() Handles ctUser.onClose
        Me.Close()
    End Sub
    Private Sub ctUser_onDisplaynameChange(Name As String) Handles ctUser.onDisplaynameChange
        Me.Text = Name
    End Sub
    Private Sub frmUser_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Keys.F1 Then
            SharedSession.Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub

    Private Sub ctUser_Load(sender As Object, e As EventArgs) Handles ctUser.Load

    End Sub
End Class
