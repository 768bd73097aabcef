Public NotInheritable Class frmChangePassword

    '*******************************************************************************
    'Description: Change password medel mall init metodena beroende p ﬂ om f đ rsta
    '             g đ ngen changePASSWORD skall systgera eller ej (Force/UserControl)
    Private Force As Boolean
    Public Sub New(ByVal Force As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Force = Force
        Text = SharedSession.Session.Translate.GetText("CHANGE_PWD")
        ' In forced mode the title bar close button is removed.
        ControlBox = (Not Force)

        ctrlPwd.Initialize(Force)

    End Sub

    Private Sub ctrlPwd_onCancel() Handles ctrlPwd.onCancel
        ' Cancel does nothing while the change is forced.
        If Force = True Then
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub ctrlPwd_onOk() Handles ctrlPwd.onOk
        DialogResult = DialogResult.OK
        ' Cleared before Close so FormClosing does not cancel this close.
        Force = False
        Me.Close()
    End Sub


    Private Sub frmChangePassword_FormClosing(ByVal Sender As Object, ByVal Argument As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Force = True Then
            ' Only user-initiated closes are blocked; closes from application exit or Windows
            ' shutdown still go through.
            If Argument.CloseReason = CloseReason.UserClosing Then
                Argument.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmChangePassword_KeyDown(ByVal Sender As Object, ByVal Argument As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case Argument.KeyCode
            Case Keys.Escape
                If Force = False Then
                    Me.Close()
                End If

            Case Keys.F1
                SharedSession.Session.AppHelp.Displayhelp((Me.Name))
        End Select
    End Sub
End Class
