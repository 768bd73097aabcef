' Shows and edits one creditor through the Cred control. The overload taking an id loads the
' creditor, titles the form with its name when it has one, and scales the form. The overload
' taking an entity only sets the caption. Ctrl+S closes the form only when Cred.Save returns True.
' The cache is cleared both on onClose and whenever the form closes.
Imports SyveZa.BatchFlow4.Controls

Public Class frmCreditor
    Private Sub frmCreditor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

        If e.KeyCode = Keys.S And e.Control Then
            If Cred.Save Then
                Me.Close()
            End If
        End If

        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub SetCaptions()
        Me.Text = SharedSession.Session.Translate.GetText("CREDITOR")
    End Sub

    Public Sub Initialize(ByVal id As Guid)
        SetCaptions()

        Cred.Initialize(id)

        If Not Cred.Creditor.Name = "" Then Me.Text = Cred.Creditor.Name

        Helpers.FormHelper.SizeToScale(Me)
    End Sub

    Public Sub Initialize(ByVal Item As Entities.Creditor)
        SetCaptions()

        Cred.Initialize(Item)
    End Sub

    Public ReadOnly Property Creditor() As Entities.Creditor
        Get
            Return _Cred.Creditor
        End Get
    End Property

    Private Sub Cred_onClose() Handles Cred.onClose
        Cred.ClearCache()
        Me.Close()
    End Sub

    Private Sub frmCreditor_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Cred.ClearCache()
    End Sub
End Class
