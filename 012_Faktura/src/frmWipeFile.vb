' Shows the progress of a wipe run by the shared session's Invoices object. Initialize subscribes
' handlers to its file-wiped, progress and directory-wiped events, and disposal removes them
' again. The events may arrive on another thread, so each handler first re-invokes itself on the
' UI thread through a delegate of matching signature. Wiped names stack at the top of the list,
' progress drives the bar, and completion enables Close and reports the error count. Initialize
' must run before the wipe starts, or the form misses its events.
Imports System.Windows.Forms        'midlertidig
Imports Syveza
Imports Syveza.Invoices
Public Class frmWipeFile
#Region "Declarations"
    Private Delegate Sub dlgEmpty()
    ''' <summary>
    ''' These signatures mirror the handlers below so each can pass its own arguments through
    ''' Control.Invoke.
    ''' </summary>
    Private Delegate Sub dlgInteger(ByVal value As Integer)
    Private Delegate Sub dlgString(ByVal Value As String)
    Private Delegate Sub dlgProgress(ByVal totalsize As Long, ByVal value As Long)

#End Region
#Region "Initialization"
    Public Sub Initialize()
        AddHandler SharedSession.Session.Invoices.onFileWiped, AddressOf Wiped
        AddHandler SharedSession.Session.Invoices.onDirectoryWiped, AddressOf Wipecomplete
        AddHandler SharedSession.Session.Invoices.onWipeProgress, AddressOf WipeProgress
        btnClose.Text = SharedSession.Session.Translate.GetText("CLOSE")
        ColFile.Text = SharedSession.Session.Translate.GetText("FILENAME")
        SizeCol()
    End Sub
#End Region
    Private Sub WipeProgress(ByVal Totalsize As Long, ByVal Value As Long)
        If Me.pBar.InvokeRequired = True Then
            Dim d As New dlgProgress(AddressOf WipeProgress)
            Me.pBar.Invoke(d, New Object() {Totalsize, Value})
        Else
            Try
                ' ProgressBar only takes Integer, so large totals are scaled by 1000:
                ' 5,000,000,000 bytes done 2,500,000,000 gives Maximum 5,000,000 and Value
                ' 2,500,000.
                If Totalsize < Integer.MaxValue Then
                    Me.pBar.Maximum = CInt(Totalsize)
                    Me.pBar.Value = CInt(Value)
                Else
                    Me.pBar.Maximum = CInt(Totalsize / 1000)
                    Me.pBar.Value = CInt(Value / 1000)
                End If
            Catch ex As Exception
                ' A Value outside 0 to Maximum makes the setter throw, so the bar shows empty
                ' instead of the event failing.
                Me.pBar.Value = 0
            End Try
        End If
    End Sub
    Private Sub Wipecomplete(ByVal ErrorCount As Integer)
        If btnClose.InvokeRequired = True Then
            Dim d As New dlgInteger(AddressOf Wipecomplete)
            btnClose.Invoke(d, New Object() {ErrorCount})
        Else
            btnClose.Enabled = True
            ' Fills the bar even when the last progress report stopped short of the total.
            Me.pBar.Value = pbar.Maximum
            MessageBox.Show(SharedSession.Session.Translate.GetText("WIPE_COMPLETE") & vbNewLine & SharedSession.Session.Translate.GetText("ERRORCOUNT") & ErrorCount.ToString, SharedSession.Session.Translate.GetText("WHIPE"), MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
    End Sub

    Private Sub Wiped(ByVal Filename As String)
        If lw.InvokeRequired = True Then
            Dim d As New dlgString(AddressOf Wiped)
            lw.Invoke(d, New Object() {Filename})
        Else
            Dim s As String
            Dim arrFile() As String
            ' Keeps only the text after the last backslash; a name without one stays whole, since
            ' Split returns a single element.
            arrFile = Filename.Split("\"c)
            s = arrFile(UBound(arrFile))
            ' Inserting at index 0 keeps the newest file at the top.
            lw.Items.Insert(0, s)
            lblFile.Text = s
        End If
    End Sub
    Private Sub lw_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lw.Resize
        SizeCol()
    End Sub

    Private Sub SizeCol()
        Try
            ' The column stays ten pixels narrower than the list, and any failure here is ignored.
            ColFile.Width = lw.Width - 10
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub frmWipeFile_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The handlers must be removed, or the shared session's events would keep calling into
        ' this disposed form.
        RemoveHandler SharedSession.Session.Invoices.onFileWiped, AddressOf Wiped
        RemoveHandler SharedSession.Session.Invoices.onDirectoryWiped, AddressOf Wipecomplete
        RemoveHandler SharedSession.Session.Invoices.onWipeProgress, AddressOf WipeProgress
    End Sub

    Private Sub frmWipeFile_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '**************************************************************
        '*  Displays Help when F1 is pressed
        '*  
        '*  Parameters:
        '*  sender As System.Object
        '*  e As System.Windows.Forms.KeyEventArgs
        '*************************************************
        If e.KeyCode = Keys.F1 Then
            ' Help is chosen by the form's Name.
            SharedSession.Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub
End Class
