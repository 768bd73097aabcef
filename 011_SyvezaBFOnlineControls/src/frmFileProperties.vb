''' <summary>
''' Shows properties for one document. Initialize passes the document id to Props, and the
''' translated title is set when the form loads. Escape closes the form, and F1 opens help for this
''' form's name.
''' </summary>
Public Class frmFileProperties
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Initialize(DocId As Guid)
        Props.Initialize(DocId)
    End Sub

    Private Sub frmFileProperties_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        If e.KeyCode = Keys.F1 Then SharedSession.Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub frmFileProperties_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = SharedSession.Session.Translate.GetText("PROPERTIES")
    End Sub
End Class
