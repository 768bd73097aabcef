' Modal form wrapping the set-email control. It hides the control box and cancels any
' user-initiated close until the control raises its save event, which sets an OK result and lets
' the form close.
Imports System.Windows.Forms

Public NotInheritable Class frmSetEmail
    Inherits System.Windows.Forms.Form

    Private _canClose As Boolean = False

    Public Sub New()

        ' Dette kald er krævet af designeren.
        InitializeComponent()

        ' Tilføj eventuel initialiseringskode efter InitializeComponent().
        Me.Text = SharedSession.Session.Translate.GetText("SET_EMAIL")
        ControlBox = False
        ctrlSetEmail.Initialize()

    End Sub

    Private Sub ctrlEmail_Save() Handles ctrlSetEmail.onSave
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Set before Close so the FormClosing handler lets this close through.
        _canClose = True

        Me.Close()
    End Sub

    Private Sub frmSetEmail_FormClosing(ByVal Sender As Object, ByVal Argument As FormClosingEventArgs) Handles Me.FormClosing
        If _canClose = False Then
            If Argument.CloseReason = CloseReason.UserClosing Then
                Argument.Cancel = True
            End If
        End If
    End Sub
End Class
