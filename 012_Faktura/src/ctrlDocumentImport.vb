' Shows the file names handed to Initialize in a list, with translated labels, and lets the host
' react through the onOk and onCancel events. After onOk the host can read Files, which is the
' same array passed to Initialize, and DeleteFilesAfterImport, which the OK handler sets to False
' each time. Initialize must run before Files holds anything.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports Syveza.SharedSession

Public Class ctrlDocumentImport

    Public Event onOk()
    Public Event onCancel()

    ''' <summary>
    ''' Holds the caller's array reference itself, not a copy, and stays Nothing until Initialize
    ''' runs.
    ''' </summary>
    Private _Files() As String
    Private _DeleteFilesAfterImport As Boolean = False

    Public ReadOnly Property DeleteFilesAfterImport() As Boolean
        Get
            Return _DeleteFilesAfterImport
        End Get
    End Property
    Public ReadOnly Property Files() As String()
        Get
            Return _Files
        End Get
    End Property

    Public Sub New()
        ' Dette kallet er nødvendig av Windows Form-designer.
        InitializeComponent()
        ' Legg til eventuell initialiserings-kode etter InitializeComponent()-kallet.
    End Sub
    ''' <summary>
    ''' Adds to lw and cboSplit without clearing them first, so a second call lists every file and
    ''' split option twice.
    ''' </summary>
    Public Sub Initialize(ByVal filenames() As String)
        _Files = filenames

        cboSplit.Visible = False
        ColName.Text = Session.Translate.GetText("FILE")
        btnOK.Text = Session.Translate.GetText("OK")
        btnCancel.Text = Session.Translate.GetText("CANCEL")

        For Each it As String In filenames
            lw.Items.Add(it)
        Next

        ' The blank first entry puts "no split choice" at index 0, ahead of the two split modes.
        cboSplit.Items.Add("")
        cboSplit.Items.Add(Session.Translate.GetText("SPLIT_SINGLE_PAGE")) 'One page per document
        cboSplit.Items.Add(Session.Translate.GetText("SPLIT_SINGLE_MULTIPAGE")) 'One document(n pages) per file
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim fileList As New System.Collections.Generic.List(Of String)
        ' Makes sure the splitoutbox folder exists under the user's local application data path
        ' before any later use.
        If Not IO.Directory.Exists(IO.Path.Combine(Session.Documents.LocalUserAppDataPath, "splitoutbox")) Then
            IO.Directory.CreateDirectory(IO.Path.Combine(Session.Documents.LocalUserAppDataPath, "splitoutbox"))
        End If
        Dim splitOutbox As String = IO.Path.Combine(Session.Documents.LocalUserAppDataPath, "splitoutbox\")
        _DeleteFilesAfterImport = False
        ' Raised only after the flag above is reset, so an onOk handler always reads False.
        RaiseEvent onOk()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    Private Sub ctrlDocumentImport_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the single file column about as wide as the control, leaving a 10-pixel margin.
        ColName.Width = Me.Width - 10
    End Sub

    Private Sub PDF_Load(sender As Object, e As EventArgs)

    End Sub
End Class
