' Shows a modal search dialog whose embedded field control builds a search string. Running a
' search passes that string to the session's invoice object and closes the dialog with OK. Labels
' are translated and the fields are set up on load. Escape closes the dialog, while Enter or
' Ctrl+S runs the search.
Imports Infragistics.Win.Misc
Imports Syveza.SharedSession

Public Class frmSearchWindow
    ''' <summary>
    ''' Set only by ExecuteSearch, so it keeps its initial value if the dialog closes without a
    ''' search.
    ''' </summary>
    Private _searchString As String = ""

    Private Sub FrmSearchWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Session.Translate.GetText("SEARCH")
        Me.btnSearch.Text = Session.Translate.GetText("SEARCH")
        Me.btnCancel.Text = Session.Translate.GetText("CANCEL")

        Me.searchFields.Initialize()
        Me.searchFields.ShowFields()
    End Sub

    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ExecuteSearch()
    End Sub

    Private Sub ExecuteSearch()
        Me._searchString = searchFields.GetSearchString()
        Session.Invoices.FireExecuteSearch(_searchString)
        ' On a modal form, setting DialogResult closes the dialog once this handler returns.
        Me.DialogResult = DialogResult.OK
    End Sub

    Public ReadOnly Property SearchString() As String
        Get
            Return _searchString
        End Get
    End Property

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmSearchWindow_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.Escape) Then Me.Close()
        ' Comparison binds tighter than And, so this reads as Ctrl held together with S; Enter
        ' alone also searches.
        If (e.Control And e.KeyCode = Keys.S) Or (e.KeyCode = Keys.Enter) Then ExecuteSearch()
    End Sub
End Class
