' Dialog that lists the given missing field names as bullet lines under translated captions, and
' closes when OK is clicked.
Imports Syveza.BFOnline.Library

Public Class frmSplitRelationWarnings
    Public Sub New(missingFields As List(Of String))

        ' This call is required by the designer.
        InitializeComponent()

        OKBtn.Text = SharedSession.Session.Translate.GetText("OK")
        MissingFieldsLabel.Text = SharedSession.Session.Translate.GetText("MISSING_FILEDS")
        Me.Text = SharedSession.Session.Translate.GetText("ERRORS")
        Dim fields As String = ""

        ' Each name becomes an indented bullet line ending in a newline, so an empty list leaves
        ' the text box empty.
        For Each line As String In missingFields
            fields += "   • " & line & Environment.NewLine
        Next
        MissingFieldsText.Text = fields
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub OKBtn_Click(sender As Object, e As EventArgs) Handles OKBtn.Click
        Me.Close()
    End Sub
End Class
