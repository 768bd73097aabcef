' Shows the progress of a document upload by subscribing to Session.Documents events when
' constructed and unsubscribing when closed. Events can arrive on another thread, so each UI
' handler re-invokes itself through a matching private delegate before it touches controls. For
' each file, the filename event stores the name, the before-upload event sizes the progress bar in
' kilobytes, and byte-count events update the label and bar. Result events add list rows, and the
' completion event re-enables Close and may close the form, depending on a persisted user setting.
Imports System.IO
Imports Syveza.SharedSession

Public Class frmUploadProgress


    ''' <summary>
    ''' These delegate types match the handler signatures so that each handler can pass itself to
    ''' Control.Invoke and run again on the UI thread.
    ''' </summary>
    Private Delegate Sub dlgSub(ByVal e As Syveza.Entities.UploadEvent)
    Private Delegate Sub dlgnoArgs()
    Private Delegate Sub dlgBytes(ByVal filename As String, ByVal bytecount As Long)
    Private Delegate Sub dlgLong(ByVal value As Long)
    Private Delegate Sub dlgString(ByVal Value As String)


    ''' <summary>
    ''' This holds the name of the file being uploaded. fileuploading sets it and BytesUploaded
    ''' displays it, and it stays empty until the first filename event.
    ''' </summary>
    Private _filename As String = String.Empty

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Subscribing in the constructor means events reach this form as soon as it exists, even
        ' before Initialize runs.
        AddHandler Session.Documents.onFileUpload, AddressOf onEvent
        AddHandler Session.Documents.onUploadComplete, AddressOf onUploadComplete
        AddHandler Session.Documents.onBytesUploaded, AddressOf BytesUploaded

        AddHandler Session.Documents.FilenameUploading, AddressOf fileuploading
        AddHandler Session.Documents.BeforeuploadFile, AddressOf BeforeUploadFile

    End Sub

    Public Sub Initialize()
        colFile.Text = Session.Translate.GetText("FILENAME")
        colResult.Text = Session.Translate.GetText("STATUS")
        btnclose.Text = Session.Translate.GetText("CLOSE")
        Me.Text = Session.Translate.GetText("UPLOAD_DUCUMENTS")
        ChkAutoClose.Text = Session.Translate.GetText("CLOSEWHENDONE")

        ' Setting Checked raises CheckedChanged, which writes "1" back to the same setting. The
        ' default "0" leaves the box unchecked.
        If Session.UserSettings.GetSetting("UPLOADPROGRESSAUTOCLOSE", "0").Value = "1" Then
            Me.ChkAutoClose.Checked = True
        End If
    End Sub


    Private Sub BeforeUploadFile(ByVal size As Long)
        If pbar.InvokeRequired Then
            Dim d As New dlgLong(AddressOf BeforeUploadFile)
            pbar.Invoke(d, New Object() {size})
        Else
            ' The size is divided into kilobytes and rounded to an Integer on assignment. For
            ' example, 5,242,880 bytes gives a maximum of 5120. Close stays disabled until
            ' onUploadComplete.
            pbar.Maximum = size / 1024
            btnclose.Enabled = False
        End If
    End Sub

    Private Sub fileuploading(ByVal filename As String)
        Me._filename = filename
    End Sub

    Private Sub BytesUploaded(ByVal filename As String, ByVal Bytecount As Long)
        If lblfilename.InvokeRequired Then
            Dim d As New dlgBytes(AddressOf BytesUploaded)
            lblfilename.Invoke(d, New Object() {filename, Bytecount})
        Else
            ' For example, 1,536,000 bytes rounds to 1500 KB. A count above the bar's maximum is
            ' clamped to it, so Value never leaves the bar's range.
            Dim b As Integer = Math.Round(Bytecount / 1024, 0)
            Me.lblfilename.Text = Me._filename & " (" & b & " KB)"
            If b > Me.pbar.Maximum Then
                Me.pbar.Value = Me.pbar.Maximum
            Else
                Me.pbar.Value = b

            End If
        End If

    End Sub

    Public Sub onUploadComplete()
        If btnclose.InvokeRequired Then
            Dim d As New dlgnoArgs(AddressOf onUploadComplete)
            btnclose.Invoke(d)
        Else
            Me.btnclose.Enabled = True
            Me.lblfilename.Text = Session.Translate.GetText("UPLOAD_COMPLETE")

            ' With auto-close off, the form stays open with Close enabled so the per-file results
            ' can be read.
            If Me.ChkAutoClose.Checked Then Me.Close()
        End If
    End Sub

    Private Sub onEvent(ByVal e As Syveza.Entities.UploadEvent)
        If lw.InvokeRequired Then
            Dim d As New dlgSub(AddressOf onEvent)
            Dim ev(0) As Object
            ev(0) = e
            ' The event object goes in a one-element array, because Invoke takes the delegate's
            ' arguments as an object array.
            lw.Invoke(d, ev)
        Else
            AddEvent(e)
        End If
    End Sub

    Private Sub AddEvent(ByVal e As Syveza.Entities.UploadEvent)
        Dim item As ListViewItem

        ' Each result adds one row: the original filename, then a translated status subitem.
        item = Me.lw.Items.Add(e.Document.OrgFilename)
        Dim file As New FileInfo(e.Document.LocalReadonlyFilePath)

        Dim rst As String = String.Empty
        ' An EventResult not matched by any Case leaves rst empty, so that row gets a blank
        ' status.
        Select Case e.EventResult
            Case Syveza.Entities.EventType.EventError
                rst = Session.Translate.GetText("ERROR")
            Case Syveza.Entities.EventType.FileIsCheckedOutByOtherUser
                rst = Session.Translate.GetText("CANNOTOVERWRITE_CHECKOUTFILE", e.Document.OrgFilename)
            Case Syveza.Entities.EventType.FileSucessfulyUploaded
                rst = Session.Translate.GetText("OK")
            Case Syveza.Entities.EventType.NewVersionOfFileCreated
                rst = Session.Translate.GetText("BHT_DocumentNewVersion")
        End Select

        item.SubItems.Add(rst)
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The checkbox state is saved immediately, so the next Initialize call restores it.
    ''' </summary>
    Private Sub ChkAutoClose_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAutoClose.CheckedChanged
        If Me.ChkAutoClose.Checked Then
            Session.UserSettings.SetValue("UPLOADPROGRESSAUTOCLOSE", "1")
        Else
            Session.UserSettings.SetValue("UPLOADPROGRESSAUTOCLOSE", "0")
        End If
    End Sub

    ''' <summary>
    ''' A closed window stops listening, so the next batch's events reach only its own window.
    ''' </summary>
    Private Sub frmUploadProgress_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler Session.Documents.onFileUpload, AddressOf onEvent
        RemoveHandler Session.Documents.onUploadComplete, AddressOf onUploadComplete
        RemoveHandler Session.Documents.onBytesUploaded, AddressOf BytesUploaded
        RemoveHandler Session.Documents.FilenameUploading, AddressOf fileuploading
        RemoveHandler Session.Documents.BeforeuploadFile, AddressOf BeforeUploadFile
    End Sub

    Private Sub frmUploadProgress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 opens help keyed by the form's Name.
        If e.KeyCode = Keys.F1 Then
            Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub
End Class
