' Login dialog around CtrlGlobalUserLogin1: Initialize shows the app version, hooks Close to the
' session's onGlobalUserChanged (unhooked in FormClosed) and focuses a field; Enter calls the
' control's Login, and Escape closes.
Imports Syveza.BFOnline.Library
Public Class frmGlobaluserLogin
    Sub Initialize()

        Me.VersionLabel.Text = trimProductVersion()

        ' Any change of global user raised by the shared session therefore shuts this dialog.
        AddHandler SharedSession.Session.GlobalUsers.onGlobalUserChanged, AddressOf Me.Close

        CtrlGlobalUserLogin1.Initialize()

        ' A username the control has already filled in sends focus straight to the password box.
        If Not CtrlGlobalUserLogin1.txtUsername.Text = "" Then
            CtrlGlobalUserLogin1.txtPassword.Select()
        Else
            CtrlGlobalUserLogin1.txtUsername.Select()
        End If

    End Sub
    Private Sub frmGlobaluserLogin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        RemoveHandler SharedSession.Session.GlobalUsers.onGlobalUserChanged, AddressOf Me.Close

    End Sub
    Private Sub CtrlGlobalUserLogin1_onClose() Handles CtrlGlobalUserLogin1.onClose

        Me.Close()

    End Sub

    Private Sub frmGlobaluserLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then 'ESC
            Me.Close()
        Else
            If e.KeyCode = Keys.Enter Then 'ENTER
                CtrlGlobalUserLogin1.Login()
            End If
        End If
    End Sub
    Private Function trimProductVersion() As String
        Dim nv As String = ""
        Dim v As Version = SharedSession.Session.Configuration.AppVersion
        nv = v.Major & "." & v.Minor & "." & v.Build & "." & v.Revision
        v = Nothing
        Return nv
    End Function

End Class
