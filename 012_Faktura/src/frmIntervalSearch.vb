' A dialog that asks for a from/to range on one invoice field. Init passes the field, caption and
' start value to IntervalControl.Init, then sets the translated button texts and the window title.
' FromValue and ToValue read and write IntervalControl's fldFrom and fldTo directly, so Init
' should run first. OK and Cancel close with the matching DialogResult.
Imports Syveza.Entities
Imports Syveza.SharedSession

Public Class frmIntervalSearch

    Private Sub FrmIntervalSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub Init(ByRef field As InvoiceField, ByVal caption As String, ByVal value As Object)

        IntervalControl.Init(field, caption, value)

        btnCancel.Text = Session.Translate.GetText("CANCEL")
        btnOk.Text = Session.Translate.GetText("OK")

        Text = caption
    End Sub

    Public Property FromValue As Object
        Set
            IntervalControl.fldFrom.Value = Value
        End Set
        Get
            Return IntervalControl.fldFrom.Value
        End Get
    End Property

    Public Property ToValue As Object
        Set
            IntervalControl.fldTo.Value = Value
        End Set
        Get
            Return IntervalControl.fldTo.Value
        End Get
    End Property

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
