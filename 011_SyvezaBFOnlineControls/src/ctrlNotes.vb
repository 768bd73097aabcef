' A WinForms user control that lists the notes attached to one record, identified by a Guid, and
' lets the user add, view and delete notes. Setting Regarding calls LoadNotes, which fetches the
' notes on a background thread. That thread hands the DataSet to loadnotesFromThread, which fills
' the ListView on the UI thread and raises NoteCount. A version counter and a lock drop the
' results of older loads. The entry box uses an italic prompt text as a placeholder, and SaveNote
' ignores the box while its font is italic.
Imports System.ComponentModel
Imports Syveza.Invoices
Imports Syveza.Entities
Imports Syveza.Library
Imports System.Threading
Imports System.Globalization
Imports System.Text
Public Class ctrlNotes
    Inherits UserControl

    Private _Regarding As Guid              ' Genstand
    ''' <summary>
    ''' Last accepted load result; table 0 supplies the Oprettet, Bruger, Note and Id columns read
    ''' when filling the list.
    ''' </summary>
    Private ds As DataSet = Nothing
    ''' <summary>
    ''' Bumped by every LoadNotes; a background load publishes only if the counter still equals the
    ''' value it read when it started.
    ''' </summary>
    Private _loadVersion As Integer = 0
    ''' <summary>
    ''' Serializes publishing ds and refilling the list, so two finished loads never fill the
    ''' ListView at the same time.
    ''' </summary>
    Private ReadOnly _loadLock As New Object()
    Private _AllownewNotes As Boolean = True
    ''' <summary>
    ''' Used only as the denominator of the counter label, e.g. "4/10"; Recheck does not compare the
    ''' length against it.
    ''' </summary>
    Private minSize As Long = 10
    Public _isSaved As Boolean = False
    ''' <summary>
    ''' When set, SaveNote marks this form as saved after adding a note.
    ''' </summary>
    Public _form As frmNotes = Nothing
    Private _toShow As Boolean = False
    ''' <summary>
    ''' One-shot flag: the next Recheck clears the entry box and resets the flag.
    ''' </summary>
    Private _resetCount As Boolean = False
    ''' <summary>
    ''' Raised with the row count after each load, or with 0 when filling the list fails.
    ''' </summary>
    Public Event NoteCount(Count As Integer)

    Public ReadOnly Property IsSaved As Boolean
        Get
            Return _isSaved
        End Get
    End Property
    Public Enum NoteViewStyle As Integer
        Normal = 0
        Large = 1
        [Readonly] = 2
    End Enum
    Public Property AllowNewNotes() As Boolean
        Get
            Return _AllownewNotes
        End Get
        Set(Value As Boolean)
            _AllownewNotes = Value
            Panel2.Visible = Value
        End Set

    End Property

    ''' <summary>
    ''' Recheck runs before SetCaptions so the pending reset clears the box first and the italic
    ''' prompt survives; the reverse order would wipe the prompt. The count label stays hidden
    ''' because _toShow is False.
    ''' </summary>
    Public Sub InitializeWithForm(frmNote As Form)
        AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions

        ' Set initial settings
        _resetCount = True
        _toShow = False
        Recheck()
        SetCaptions()

        Panel2.Height = 21

        _form = frmNote
        btnDelete.Enabled = False
    End Sub
    ''' <summary>
    ''' Same as the one-argument overload, except showCount decides whether the character counter is
    ''' shown.
    ''' </summary>
    Public Sub InitializeWithForm(frmNote As Form, showCount As Boolean)
        AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions

        ' Set initial settings
        _resetCount = True
        _toShow = showCount
        count.Visible = _toShow
        Recheck()
        SetCaptions()

        Panel2.Height = 21

        _form = frmNote
        btnDelete.Enabled = False
    End Sub

    ''' <summary>
    ''' Does not set _form, so saves flag no form, and _toShow keeps its current value.
    ''' </summary>
    Public Sub Initialize()
        AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions

        ' Set initial settings
        _resetCount = True
        Recheck()
        SetCaptions()

        Panel2.Height = 21

        btnDelete.Enabled = False
    End Sub

    Private _ViewStyle As NoteViewStyle = NoteViewStyle.Normal
    Public Property ViewStyle As NoteViewStyle
        Get
            Return _ViewStyle
        End Get
        Set(Value As NoteViewStyle)
            _ViewStyle = Value

            ' Large gives a multi-line box in a 92-pixel panel, where Enter no longer saves.
            ' Normal returns to a 21-pixel single-line box. Readonly only hides Panel2 and leaves
            ' the text box as it is.
            Select Case Value
                Case NoteViewStyle.Large
                    With txtNote
                        .Multiline = True
                        .ScrollBars = ScrollBars.Vertical
                    End With
                    Panel2.Height = 92
                    mnuSave.Visible = True
                    count.Visible = _toShow
                Case NoteViewStyle.Normal
                    With txtNote
                        .Multiline = False
                        .ScrollBars = ScrollBars.None
                    End With
                    Panel2.Height = 21
                    mnuSave.Visible = False
                    count.Visible = False
                Case NoteViewStyle.Readonly
                    Panel2.Visible = False
            End Select
        End Set
    End Property
    Public Property Regarding As Guid
        Get
            Return _Regarding
        End Get
        Set(Value As Guid)
            ' An empty Guid is ignored, and setting the current value again does not reload.
            If Value = Guid.Empty Then Exit Property
            If _Regarding <> Value Then
                _Regarding = Value
                LoadNotes()
                SetCaptions()

                ' With READONLY execute permission, the entry panel is hidden each time a new
                ' record is loaded.
                Dim perm As AccessProfile = SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY")
                If perm.Execute Then Panel2.Visible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also resets the entry box to the italic prompt, so a language change discards any typed
    ''' text. The italic font is the marker checked by SaveNote and txtNote_Enter.
    ''' </summary>
    Private Sub SetCaptions()
        ColDate.Text = SharedSession.Session.Translate.GetText("DATETIME")
        ColName.Text = SharedSession.Session.Translate.GetText("NAME")
        ColMessage.Text = SharedSession.Session.Translate.GetText("NOTE")
        btnSave.Text = SharedSession.Session.Translate.GetText("SAVE")
        txtNote.Text = SharedSession.Session.Translate.GetText("TYPENOTEHERE")
        btnDelete.Text = SharedSession.Session.Translate.GetText("DELETE")
        txtNote.Font = New Font(txtNote.Font, FontStyle.Italic)
        btnDelete.Enabled = False
    End Sub

    Private Sub SaveNote()
        ' Italic means the box still holds the prompt, so the prompt is never stored as a note.
        If txtNote.Font.Italic Then Exit Sub
        ' Whitespace-only text is skipped; other text is stored untrimmed.
        If txtNote.Text.Trim.Length > 0 Then
            SharedSession.Session.Notes.Addnote(_Regarding, txtNote.Text)
            If _form IsNot Nothing Then _form.IsSaved = True
            ' The font stays regular, so the box remains in typing mode after the reload.
            txtNote.Text = ""
            LoadNotes()
        End If
    End Sub

    Private Delegate Sub dlgsub()
    Private Sub loadnotesFromThread()
        ' Invoke runs this method synchronously on the UI thread while the calling thread still
        ' holds _loadLock.
        If Me.InvokeRequired Then
            Dim d = New dlgsub(AddressOf loadnotesFromThread)
            Me.Invoke(d)
        Else
            Try
                If _Regarding.Equals(Guid.Empty) Then Exit Sub

                txtN.Text = ""
                lw.Items.Clear()

                For Each dr As DataRow In ds.Tables(0).Rows
                    Dim timestamp As DateTime = CDate(dr("Oprettet"))
                    ' Shows the creation time in the current culture's short date and short time
                    ' formats.
                    Dim li As ListViewItem = lw.Items.Add(FormatDateTime(timestamp, DateFormat.ShortDate) & " " & FormatDateTime(timestamp, DateFormat.ShortTime))
                    ' Unknown logins appear in parentheses, e.g. "(login)", instead of a display
                    ' name.
                    Dim usr As User = SharedSession.Session.Users.GetByLoginOld(dr("Bruger").ToString)
                    li.SubItems.Add(If(usr Is Nothing, "(" & dr("Bruger").ToString & ")", usr.DisplayName))
                    ' The list shows the note on one line, with CRLF replaced by spaces. Tag keeps
                    ' the full text for ShowSelected, and subitem 3 keeps the Id used by
                    ' btnDelete_Click.
                    li.SubItems.Add(dr("Note").ToString.Replace(vbCrLf, " "))
                    li.SubItems.Add(dr("Id").ToString)
                    li.ImageIndex = 0
                    li.StateImageIndex = 0
                    li.Tag = dr("Note").ToString
                Next
                RaiseEvent NoteCount(ds.Tables(0).Rows.Count)

                ' Re-enables the box and restores the white background after Clear disabled them.
                txtNote.Enabled = True
                txtNote.BackColor = Color.White

                ' Selecting the first item raises SelectedIndexChanged, so ShowSelected fills
                ' txtN.
                If lw.Items.Count > 0 Then lw.Items(0).Selected = True
            Catch ex As Exception
                lw.Items.Clear()
                txtN.Text = ex.Message
                RaiseEvent NoteCount(0)
            End Try
        End If
    End Sub
    Private Sub LoadNotes()
        ' The thread reads the version when it starts. If load A reads 1 and LoadNotes runs again
        ' (making it 2) before A finishes, A's result is dropped and only the newer load is shown.
        Interlocked.Increment(_loadVersion)
        Dim thr As Thread = New Thread(AddressOf LoadNotesthread)
        thr.IsBackground = True
        thr.Start()
    End Sub
    Private Sub LoadNotesthread()
        Dim ver As Integer = Thread.VolatileRead(_loadVersion)
        ' The fetch runs outside the lock, so a slow query does not block a newer load from
        ' fetching.
        Dim result As DataSet = SharedSession.Session.Notes.Items(_Regarding)
        SyncLock _loadLock
            If ver <> Thread.VolatileRead(_loadVersion) Then Exit Sub
            ds = result
            loadnotesFromThread()
        End SyncLock
    End Sub

    ''' <summary>
    ''' The first focus clears the prompt and switches to the regular font, which makes the text
    ''' savable.
    ''' </summary>
    Private Sub txtNote_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.Enter
        Dim fnt As Font = txtNote.Font
        If fnt.Italic Then
            Dim fnt2 As New Font(fnt, FontStyle.Regular)
            txtNote.Font = fnt2
            txtNote.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter saves only in single-line mode; in multi-line mode it inserts a line break.
    ''' </summary>
    Private Sub txtNote_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNote.KeyDown
        If e.KeyCode = Keys.Enter And Not txtNote.Multiline Then
            SaveNote()
        End If
    End Sub

    ''' <summary>
    ''' Uses e.RowIndex as a row index into ds; a bad index shows the exception message in txtN.
    ''' </summary>
    Private Sub dg_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            txtN.Text = ds.Tables(0).Rows(e.RowIndex).Item("Note").ToString
        Catch ex As Exception
            txtN.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Disables and tints the entry box until a successful load re-enables it. It leaves ds and
    ''' Regarding unchanged, so setting the same Regarding afterwards does not reload.
    ''' </summary>
    Public Sub Clear()
        lw.Items.Clear()
        txtN.Text = ""
        txtNote.Text = ""
        txtN.Enabled = True
        txtNote.Enabled = False
        txtNote.BackColor = Color.LightSteelBlue
    End Sub

    ''' <summary>
    ''' Recheck first refreshes the counter and applies any pending one-shot reset before saving.
    ''' </summary>
    Private Sub btnSave_Click_1(sender As Object, e As EventArgs) Handles btnSave.Click
        Recheck()
        SaveNote()
    End Sub

    Private Sub lw_Click(sender As Object, e As EventArgs) Handles lw.Click
        ShowSelected()
    End Sub

    Private Sub lw_DoubleClick(sender As Object, e As EventArgs) Handles lw.DoubleClick
        Recheck()
        ShowBignote()
    End Sub

    Private Sub lw_KeyDown(sender As Object, e As KeyEventArgs) Handles lw.KeyDown
        If e.KeyCode = Keys.Enter Then ShowBignote()
    End Sub

    ''' <summary>
    ''' Needs a displayed note and a selection. The dialog title is "[date time] author".
    ''' </summary>
    Private Sub ShowBignote()
        If txtN.Text.Trim = "" Then Exit Sub
        If lw.SelectedItems Is Nothing Then Exit Sub
        If lw.SelectedItems.Count = 0 Then Exit Sub

        Dim bn As New frmNotesBig
        bn.ctNote.TextBox1.Text = txtN.Text
        bn.Text = "[" & lw.SelectedItems(0).Text & "] " & lw.SelectedItems(0).SubItems(1).Text
        bn.ShowDialog(Me)
    End Sub

    Private Sub lw_Resize(sender As Object, e As EventArgs) Handles lw.Resize
        ' The message column takes the remaining width, minus a 10-pixel margin.
        ColMessage.Width = lw.Width - (ColDate.Width + ColName.Width + 10)
    End Sub

    Private Sub lw_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lw.SelectedIndexChanged
        ShowSelected()
    End Sub

    ''' <summary>
    ''' Delete is enabled when the author column matches the current login (case- and
    ''' space-insensitive) or DELETENOTE is executable, and the current invoice row's flowstatus is
    ''' below 2. Example: an own note at flowstatus 1 enables it, while flowstatus 2 disables it in
    ''' every case.
    ''' </summary>
    Private Sub ShowSelected()
        txtN.Text = ""
        btnDelete.Enabled = False
        If lw.SelectedItems Is Nothing Then btnDelete.Enabled = False : Exit Sub
        If lw.SelectedItems.Count = 0 Then btnDelete.Enabled = False : Exit Sub
        txtN.Text = lw.SelectedItems(0).Tag.ToString
        Dim forfatter As String = lw.SelectedItems(0).SubItems(1).Text.Trim
        Dim perm As AccessProfile = SharedSession.Session.AccessControl.Permissions.GetPermission(
            SharedSession.Session.AccessControl.SecurityContext, "DELETENOTE")
        btnDelete.Enabled = (
            (forfatter.ToLower.Trim = SharedSession.Session.Users.CurrentUser.UserLogin.ToLower.Trim Or perm.Execute) _
            And
            (CInt(SharedSession.Session.Invoices.CurrentRow("flowstatus")) < 2))
    End Sub

    Private Sub txtNote_Leave(sender As Object, e As EventArgs) Handles txtNote.Leave
        Recheck()
        SaveNote()
    End Sub

    Private Sub Recheck()
        If _resetCount Then _resetCount = False : txtNote.Text = ""
        If Not (txtNote.Text.Trim.Length < 0) Then
            btnSave.Enabled = True
            count.ForeColor = Color.Green
        Else
            btnSave.Enabled = False
            count.ForeColor = Color.Red
        End If
        count.Visible = _toShow
        ' Shows the trimmed length against minSize, e.g. 7 characters gives "7/10".
        count.Text = txtNote.Text.Trim.Length & "/" & minSize
    End Sub

    Private Sub txtNote_KeyUp(sender As Object, e As KeyEventArgs) Handles txtNote.KeyUp
        Recheck()
    End Sub

    Private Sub txtNote_TextChanged(sender As Object, e As EventArgs) Handles txtNote.TextChanged
    End Sub

    ''' <summary>
    ''' After OK in the confirmation box, the permission rules from ShowSelected are checked again.
    ''' Each successful removal is logged as a history event, refusals are gathered into one
    ''' warning, and the list reloads.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim perm As AccessProfile

        If lw.SelectedItems.Count > 0 And _
                Not SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY").Execute Then
            If MessageBox.Show(SharedSession.Session.Translate.GetText("REMOVE_NOTE"),
                               SharedSession.Session.Translate.GetText("DELETE"),
                               MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                Dim errorlist As StringBuilder = New StringBuilder()

                For Each li As ListViewItem In lw.SelectedItems
                    Dim nGuid As Guid = Guid.Parse(lw.SelectedItems(0).SubItems(3).Text)
                    Dim forfatter As String = lw.SelectedItems(0).SubItems(1).Text.Trim
                    Dim note As String = lw.SelectedItems(0).Tag.ToString
                    ' Caps the excerpt at 450 characters; a 600-character note gives 450, and a
                    ' 120-character note is kept whole.
                    Dim lngth As Integer = If(note.Length < 450, note.Length, 450)

                    perm = SharedSession.Session.AccessControl.Permissions.GetPermission(
                        SharedSession.Session.AccessControl.SecurityContext, "DELETENOTE")
                    If (forfatter.ToLower.Trim = SharedSession.Session.Users.CurrentUser.UserLogin.ToLower.Trim Or perm.Execute) And
                        CInt(SharedSession.Session.Invoices.CurrentRow("flowstatus")) < 2 Then
                        If SharedSession.Session.Notes.RemoveNote(nGuid) Then
                            SharedSession.Session.Flow.AddHistoryEvent(_Regarding, HistoryEvent.NoteRemoved, note.Substring(0, lngth))
                        End If
                    Else
                        ' The translated text serves as a composite format string, with the
                        ' excerpt plus "..." as its argument.
                        errorlist.AppendFormat(CultureInfo.CurrentCulture,
                                                SharedSession.Session.Translate.GetText("REMOVE_NOTE_NO_PERMISSION"),
                                                note.Substring(0, lngth) & "...")
                        errorlist.AppendLine()
                    End If
                Next

                If errorlist.Length > 0 Then
                    MessageBox.Show(
                        errorlist.ToString(),
                        SharedSession.Session.Translate.GetText("WARNINGS"),
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
                End If

                ' The reload rebuilds the selection, and ShowSelected enables the button again
                ' when a deletable note is selected.
                btnDelete.Enabled = False
                LoadNotes()
            End If
        End If
    End Sub
End Class
