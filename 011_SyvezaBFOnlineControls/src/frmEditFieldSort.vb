''' <summary>
''' Hosts FieldSorter for one profile. Initialize must be called after construction to set the
''' translated title and load that profile. The form closes on Escape or when FieldSorter raises
''' onSave, and F1 opens help for this form's name.
''' </summary>
Public Class frmEditFieldSort
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Initialize(Profilename As String)
        Me.Text = SharedSession.Session.Translate.GetText("SORT_FIELDS")

        FieldSorter.Initialize(Profilename)
    End Sub

    Private Sub frmEditFieldSort_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub FieldSorter_onSave() Handles FieldSorter.onSave
        Me.Close()
    End Sub
End Class
