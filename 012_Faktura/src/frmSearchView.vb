''' <summary>
''' Search dialog that wraps a SearchView control: Initialize passes the field and search text to
''' the control and sets translated captions for the title and buttons. The dialog can end with a
''' selection in two ways, by OK or by the control's own onSelected event; each path stores the
''' control's SelectedValue, raises this form's onSelected with it, sets DialogResult to Yes and
''' closes. OK with nothing selected still returns Yes but raises no event and leaves the stored
''' value as it was, Nothing if no selection was made. Cancel returns No; Escape closes the form and
''' F1 shows help for its name.
''' </summary>
Public Class frmSearchView
    Public Event onSelected(ByVal List As List(Of SearchListReturnColumn))
    Private _SelectedValue As List(Of SearchListReturnColumn)
    Public Sub Initialize(ByRef f As Syveza.Entities.InvoiceField, ByVal searchText As String)
        SearchView.Initialize(f, searchText)

        Me.Text = Syveza.SharedSession.Session.Translate.GetText("SEARCH_LIST")
        btnOk.Text = Syveza.SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = Syveza.SharedSession.Session.Translate.GetText("CANCEL")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If SearchView.HasSelectedItems Then
            _SelectedValue = SearchView.SelectedValue
            RaiseEvent onSelected(SearchView.SelectedValue)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub SearchView_onSelected() Handles SearchView.onSelected
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        _SelectedValue = SearchView.SelectedValue

        RaiseEvent onSelected(SearchView.SelectedValue)
        Me.Close()
    End Sub

    Public ReadOnly Property SelectedValue As List(Of SearchListReturnColumn)
        Get
            Return _SelectedValue
        End Get
    End Property

    Private Sub frmSearchView_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then Syveza.SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub
End Class
