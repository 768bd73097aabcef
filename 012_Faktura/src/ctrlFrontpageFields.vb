' A user control that shows the front page of the invoice row currently selected in
' Session.Invoices: a field editor, tabs for notes, history, flow, owners and files, and panels
' for duplicates, item locks and Oio or Pepol notification. Initialize subscribes to session
' events. A row change runs onEditRow, which shows the fields at once and arms the DelayedData
' timer. The timer's tick then loads the slower data: the duplicate check, history, files, the
' lock, notification and flow status. ClearFields resets everything when no document is shown, and
' OnClearCache detaches the handlers.
Imports Syveza.SharedSession
Imports Syveza.Entities
Imports Syveza.BFOnline.OIONotification
Imports Syveza.BFOnline.Controls

Public Class ctrlFrontpageFields

#Region " PRIVATE VARIABLES "

    Private _IsReadonly As Boolean = False
    ''' <summary>
    ''' Set by ValidateOIONotification to whichever kind validated and passed to SendMail by the
    ''' link click; it starts as Oio, so a click before any validation sends as Oio.
    ''' </summary>
    Private _oioType As OioType = OioType.Oio

#End Region

#Region " CONSTRUCTOR "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region " PUBLIC METHODS "

    ''' <summary>
    ''' Must run once after construction for the control to react to session events; each AddHandler
    ''' call adds another subscription, so a second call would make every event run its handler
    ''' twice.
    ''' </summary>
    Public Sub Initialize()

        AddHandler Session.Invoices.onDisplayNoDocument, AddressOf ClearFields
        AddHandler Session.Translate.onLanguageChanged, AddressOf SetCaptions
        AddHandler Session.Invoices.onAfterSaveItemRow, AddressOf CheckForDublicates
        AddHandler Session.Invoices.onRowChanged, AddressOf onEditRow
        AddHandler Session.Invoices.onClearAllCache, AddressOf OnClearCache

        Notes.Initialize()

        ' Only the exact value "1" switches the notes list to the large view; any other value,
        ' including a missing key, keeps the default style.
        If Session.Configuration.GetKeyValue("NotesMultiLineView") = "1" Then
            Notes.ViewStyle = ctrlNotes.NoteViewStyle.Large
        End If

        SetCaptions()
        Fields.Initialize()

        ctNotes2.Initialize()

        ' Plug-ins receive the control only after the notes, captions and fields have been set up.
        Session.PlugIns.RunPlugIns(Me)

    End Sub

    Public Sub SetFocus()
        Fields.Select()
        Fields.SetFocus()
    End Sub

    ''' <summary>
    ''' Runs on onClearAllCache and removes every handler that Initialize added, itself included, so
    ''' the control stops reacting to session events until Initialize is called again.
    ''' </summary>
    Private Sub OnClearCache()

        RemoveHandler Session.Invoices.onDisplayNoDocument, AddressOf ClearFields
        RemoveHandler Session.Translate.onLanguageChanged, AddressOf SetCaptions
        RemoveHandler Session.Invoices.onAfterSaveItemRow, AddressOf CheckForDublicates
        RemoveHandler Session.Invoices.onRowChanged, AddressOf onEditRow
        RemoveHandler Session.Invoices.onClearAllCache, AddressOf OnClearCache

    End Sub

#End Region

#Region " PRIVATE METHODS "

    ''' <summary>
    ''' Also runs on every language change. Tab pages 0 to 2 are addressed by position, so the tab
    ''' order in the designer must stay Fields, History, Notes. The notes caption set here drops any
    ''' count suffix until the next NoteCount event.
    ''' </summary>
    Private Sub SetCaptions()

        With TabControl1
            .TabPages.Item(0).Text = Session.Translate.GetText("FIELDS")
            .TabPages.Item(1).Text = Session.Translate.GetText("HISTORY")
            .TabPages.Item(2).Text = Session.Translate.GetText("NOTES")

            tabFlow.Text = Session.Translate.GetText("FLOW")
            TabOwners.Text = Session.Translate.GetText("OWNERS")
            TabFiles.Text = Session.Translate.GetText("FILES")
            btnCancelLock.Text = Session.Translate.GetText("UNLOCK")

        End With

        btnShowDublicates.Text = Session.Translate.GetText("SHOW_DUBLICATES")

        btnBack.ToolTipText = Session.Translate.GetText("PREV")
        btnNext.ToolTipText = Session.Translate.GetText("NEXT")

        OIONotificationLabel.Text = Session.Translate.GetText("OIONotify_LabelText")
        OIONotificatonSendMailLink.Text = Session.Translate.GetText("OIONotify_LinkText")

    End Sub

    Private Sub ReloadCurrentRow()

        onEditRow()

    End Sub

    ''' <summary>
    ''' Runs after an item row is saved and on each delayed tick. The panel is hidden first so a
    ''' stale result never shows for a new row, and any exception leaves it hidden. Rows whose
    ''' column 16 holds 6 skip the check. For example, if DublicateCheck returns 3, the label reads
    ''' "3 " followed by the translated DUBLICATES_FOUND text.
    ''' </summary>
    Private Sub CheckForDublicates()
        panelDublicates.Visible = False

        Try

            If Not Session.Invoices.CurrentRow Is Nothing Then


                Dim lngStatus = CInt(Session.Invoices.CurrentRow(16))

                If (lngStatus <> 6) Then
                    ' The time taken by the duplicate query is reported through AtomTimerElapsed
                    ' under the names given below.
                    Dim peTimer As New AtomTimer(Session)
                    peTimer.Start()

                    Dim dublettesFound = Session.Invoices.DublicateCheck(Session.Invoices.CurrentRowId)

                    If dublettesFound > 0 Then
                        lblDublicates.Text = dublettesFound.ToString() & " " & Session.Translate.GetText("DUBLICATES_FOUND")
                        panelDublicates.Visible = True
                    Else
                        panelDublicates.Visible = False
                    End If

                    peTimer.Stop()

                    Session.Invoices.AtomTimerElapsed("frontpagefields", "CheckFordublicates", peTimer.Duration)
                    peTimer = Nothing
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Needs Execute or Read on the OIONotification permission; without either, the panel is left
    ''' as it is here. Oio is validated first and Pepol only when Oio fails. When neither validates,
    ''' or the check throws, the panel is hidden. Users with Read but not Execute see the panel
    ''' without the send link.
    ''' </summary>
    Private Sub ValidateOIONotification()

        Try

            If CType(Session.AccessControl.Permissions.GetPermission("OIONotification"), AccessProfile).Execute = True Or CType(Session.AccessControl.Permissions.GetPermission("OIONotification"), AccessProfile).Read = True Then

                Dim _OIONotificationClass As New Syveza.BFOnline.OIONotification.OIONotificationClass(Session)

                If _OIONotificationClass.ValidateOIONotification Then

                    Me._oioType = OioType.Oio
                    OIONotificationLabel.Text = Session.Translate.GetText("OIONotify_LabelText")
                    OIONotificatonSendMailLink.Text = Session.Translate.GetText("OIONotify_LinkText")
                    OIONotificationPanel.Visible = True
                    If CType(Session.AccessControl.Permissions.GetPermission("OIONotification"), AccessProfile).Execute = False Then
                        OIONotificatonSendMailLink.Visible = False
                    End If
                Else
                    If _OIONotificationClass.ValidatePepolNotification Then

                        Me._oioType = OioType.Pepol
                        OIONotificationLabel.Text = Session.Translate.GetText("OIONotify_Pepol_LabelText")
                        OIONotificatonSendMailLink.Text = Session.Translate.GetText("OIONotify_LinkText")
                        OIONotificationPanel.Visible = True

                        If CType(Session.AccessControl.Permissions.GetPermission("OIONotification"), AccessProfile).Execute = False Then
                            OIONotificatonSendMailLink.Visible = False
                        End If
                    Else
                        OIONotificationPanel.Visible = False
                    End If

                End If

            End If


        Catch ex As Exception
            OIONotificationPanel.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Loads the content of the selected tab only; the fields, notes and files tabs fall through to
    ''' Case Else because they are filled elsewhere. A flow with a DBNull flowid is started from
    ''' Guid.Empty together with the row id.
    ''' </summary>
    Private Sub showData()

        Select Case TabControl1.SelectedTab.Name
            Case tabHistory.Name
                History.ShowHistory(Session.Invoices.CurrentRowId)
            Case tabFlow.Name
                If Not Session.Invoices.CurrentRow("flowid").Equals(DBNull.Value) Then
                    ctReplies.Initialize(Session.Invoices.CurrentRow("flowid"))
                Else
                    ctReplies.Initialize(Guid.Empty, Session.Invoices.CurrentRowId)
                End If

            Case TabOwners.Name
                ctOwners.Initialize(Session.Invoices.CurrentRowId)
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' The tick disables the timer first so it fires once per row change. It does nothing when no
    ''' tree item is selected.
    ''' </summary>
    Private Sub DelayedData_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelayedData.Tick
        DelayedData.Enabled = False
        If Session.Invoices.CurrentTreeItem Is Nothing Then Exit Sub
        'Make de check for dublicates
        CheckForDublicates()

        showData()
        ' History is loaded on every tick, even when showData has just loaded it because its tab
        ' is selected.
        History.ShowHistory(Session.Invoices.CurrentRowId)

        Notes.Regarding = Session.Invoices.CurrentRowId
        ctFiles.Initialize(Session.Invoices.CurrentRowId)

        Dim ItemLocked As ItemLock = Nothing

        ' A lock is only attempted when rows are editable or the user has ADMIN Execute. A failed
        ' LockItem means someone else holds the row, so their name and lock time are shown along
        ' with the unlock link.
        If Not Session.Invoices.CurrentTreeItem.RowsReadOnly Or CType(Session.AccessControl.Permissions.GetPermission("ADMIN"), AccessProfile).Execute Then
            If Not Session.Invoices.LockItem(Session.Invoices.CurrentRowId) Then
                ItemLocked = Session.Invoices.LockedByWho(Session.Invoices.CurrentRowId)
                LockPanel.Visible = True
                lblLock.Text = Session.Translate.GetText("LOCKEDBY") & " " & ItemLocked.LockedBy & " " & ItemLocked.LockedDate.ToShortDateString & " " & ItemLocked.LockedDate.ToShortTimeString
            Else
                lblLock.Text = ""
                LockPanel.Visible = False
            End If
        Else
            lblLock.Text = ""
            LockPanel.Visible = False
        End If

        'Check if OIONotification can be sent.
        ValidateOIONotification()

        ' The numeric flowstatus is cast to FlowStatus and the enum name forms the translation
        ' key: a value whose member is named X is looked up as "FLOW_X". A failed conversion or
        ' lookup clears the label.
        If Not Session.Invoices.CurrentRow("flowstatus").Equals(DBNull.Value) Then
            Try
                Dim fs As Syveza.FlowStatus = CInt(Session.Invoices.CurrentRow("flowstatus"))
                Dim status As String = fs.ToString()
                lblFlowStatus.Text = Session.Translate.GetText("FLOW_" & fs.ToString)

            Catch ex As Exception

                lblFlowStatus.Text = ""
            End Try
        Else
            lblFlowStatus.Text = ""
        End If



        ' Notes were disabled in onEditRow and are re-enabled only here, once Regarding points at
        ' the new row.
        Notes.Enabled = True

    End Sub

    ''' <summary>
    ''' Clears the RowChanged flag, then stops any pending tick and restarts it at 100 ms. When rows
    ''' change quickly, only the last row within that window gets the slow data loaded.
    ''' </summary>
    Private Sub onEditRow()

        Session.Invoices.RowChanged = False 'onEditRow has been called so this flag is now false
        DelayedData.Enabled = False

        ' A missing current row is treated the same as the onDisplayNoDocument event.
        If Session.Invoices.CurrentRow Is Nothing Then
            ClearFields()
        Else

            Try
                Notes.Enabled = False

                Fields.ShowFields()

                ToolStrip1.Visible = True

                DelayedData.Interval = 100
                DelayedData.Enabled = True

                ' When NOTESINFIELDS is "1", the notes pane is shown under the fields with the
                ' splitter just below them. For example, FieldsHeight 300 with a visible 20-pixel
                ' lblMessage gives 320. If assigning that distance throws, the splitter falls back
                ' to Panel1MinSize.
                If Session.Configuration.GetKeyValue("NOTESINFIELDS") = "1" Then

                    ctNotes2.Regarding = Session.Invoices.CurrentRow("id")

                    Dim lastFieldsposition As Integer = Fields.FieldsHeight

                    Try
                        If Fields.lblMessage.Visible Then lastFieldsposition = lastFieldsposition + Fields.lblMessage.Height
                        If Fields.lblAcceptPath.Visible Then lastFieldsposition = lastFieldsposition + Fields.lblAcceptPath.Height
                        Splitnotes.SplitterDistance = lastFieldsposition
                    Catch

                        Splitnotes.SplitterDistance = Splitnotes.Panel1MinSize
                    End Try
                    Splitnotes.Panel2Collapsed = False

                Else
                    Splitnotes.Panel2Collapsed = True

                End If

            Catch ex As Exception
                Session.Exceptions.Report("ctrlFrontPageFields.onEditRow():" & ex.Message, ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+S saves the field values, but only when the KeyDown reaches this control itself.
    ''' </summary>
    Private Sub ctrlFrontpageFields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.S And e.Control Then
            Fields.SaveValues()
        End If
    End Sub

    ''' <summary>
    ''' Resets every tab, panel and caption to the no-document state and stops any pending delayed
    ''' load, so no tick fills in data afterwards.
    ''' </summary>
    Private Sub ClearFields()
        Session.Invoices.DebugMessage("GOT EVENT (onDisplayNoDocument)- ctrlFrontPageFields.ClearFields", "")
        DelayedData.Enabled = False

        History.ClearHistory()
        Notes.Enabled = False
        Notes.Clear()
        ctReplies.ClearData()
        ctOwners.ClearData()
        ctFiles.ClearData()
        lblFlowStatus.Text = ""
        TabControl1.TabPages.Item(2).Text = Session.Translate.GetText("NOTES")

        panelDublicates.Visible = False
        ToolStrip1.Visible = False
        LockPanel.Visible = False
        OIONotificationPanel.Visible = False

        ctNotes2.Clear()
    End Sub
#End Region

#Region " PRIVATE EVENTS "

    ''' <summary>
    ''' Puts the count in the notes tab caption, for example "Notes (4)", and stores it in
    ''' Session.Notes.NoteCount for other parts of the session.
    ''' </summary>
    Private Sub Notes_NoteCount(ByVal Count As Integer) Handles Notes.NoteCount
        If Count > 0 Then
            TabControl1.TabPages.Item(2).Text = Session.Translate.GetText("NOTES") & " (" & Count.ToString & ")"
        Else
            TabControl1.TabPages.Item(2).Text = Session.Translate.GetText("NOTES")
        End If
        Session.Notes.NoteCount = Count
    End Sub

    ''' <summary>
    ''' After confirmation the lock is forcibly released, and the row reload re-runs the delayed
    ''' tick, which tries to take the lock for the current user.
    ''' </summary>
    Private Sub btnCancelLock_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnCancelLock.LinkClicked

        If MessageBox.Show(Session.Translate.GetText("ARE_YOU_SURE_YOU_WANT_TO_UNLOCK"), Session.Translate.GetText("UNLOCK"), MessageBoxButtons.YesNo) = DialogResult.Yes Then

            Session.Invoices.UnlockItemForce(Session.Invoices.CurrentRowId)
            ReloadCurrentRow()
        End If
    End Sub

    ''' <summary>
    ''' Same caption rule as the notes tab: the count in parentheses is added only when it is
    ''' non-zero.
    ''' </summary>
    Private Sub ctFiles_onFileCount(ByVal Count As Integer) Handles ctFiles.onFileCount
        If Count = 0 Then
            TabFiles.Text = Session.Translate.GetText("FILES")
        Else
            TabFiles.Text = Session.Translate.GetText("FILES") & " (" & Count.ToString & ")"
        End If

    End Sub

    ''' <summary>
    ''' Opens the duplicates dialog modally for the current row; OK asks the session to reload the
    ''' current list. The form is disposed after it closes.
    ''' </summary>
    Private Sub btnShowDublicates_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnShowDublicates.LinkClicked

        Dim dublettedInvoices As New frmInvoiceDubletter
        dublettedInvoices.Initialize(Session.Invoices.CurrentRowId)
        If dublettedInvoices.ShowDialog = DialogResult.OK Then
            Session.Invoices.FireonReloadCurrentList()
        End If
        dublettedInvoices.Dispose()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Cursor = Cursors.WaitCursor

        If Not panelDublicates.Visible Then
            Cursor = Cursors.Default

            MessageBox.Show(Session.Translate.GetText("NO_DUBLICATES_FOUND"), Session.Translate.GetText("DUBLICATED"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Both navigation buttons only ask the session to move to the previous or next row. The
    ''' display is refreshed through the onRowChanged event that leads to onEditRow.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Cursor = Cursors.WaitCursor

        Session.Invoices.ChangeRow(False)
        Cursor = Cursors.Default


    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Cursor = Cursors.WaitCursor

        Session.Invoices.ChangeRow(True)
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' If a notification mail was already sent, the user is asked again with the last send date
    ''' before another is sent. Errors go to the session exception report.
    ''' </summary>
    Private Sub OIONotificatonSendMailLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles OIONotificatonSendMailLink.LinkClicked

        Try

            Dim _OIONotificationClass = New Syveza.BFOnline.OIONotification.OIONotificationClass(Session)
            Dim sendmail As Boolean = False

            If _OIONotificationClass.MailAllreadySend Then
                Dim userresult = MessageBox.Show(Session.Translate.GetText("OIONOTIFY_MAILALLREADYSEND", _OIONotificationClass.LastTimeMailSend.ToShortDateString), Session.Translate.GetText("OIONotify_LinkText"), MessageBoxButtons.YesNo)
                If userresult = DialogResult.Yes Then
                    sendmail = True
                End If
            Else
                sendmail = True
            End If
            If sendmail = True Then
                _OIONotificationClass.SendMail(_oioType)

            End If

        Catch ex As Exception
            Session.Exceptions.Report("OIONotificatonSendMailLink_LinkClicked(): " & Session.Translate.GetText("OIONOTIFY_MAILERROR"), ex)
        End Try
    End Sub

    Private Sub ctFiles_Load(sender As Object, e As EventArgs) Handles ctFiles.Load

    End Sub

    ''' <summary>
    ''' Each tab switch runs showData so the history, flow and owners tabs reload for the current
    ''' row.
    ''' </summary>
    Private Sub TabControl1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Selecting
        showData()

    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub LblLock_Click(sender As Object, e As EventArgs) Handles lblLock.Click

    End Sub

#End Region

End Class
