' Connects the shared session's invoice, document, help and configuration events to this control,
' then initializes its child controls and plugins in a fixed order. Initialize must run first: it
' registers the handlers, starts a background creditor load, reads the earliest invoice date and
' the missing-payment info, and starts the splitter timer. Saved splitter positions are applied
' only when that timer ticks, and DoSetSplitters keeps splitter moves made during layout from
' being saved. Upload progress opens on its own foreground thread, and a flag checked under a lock
' stops a second window from opening while one is shown.
Imports Syveza
Imports Syveza.BFOnline.Controls
Imports Syveza.Entities
Imports System.Threading
Imports BFOnline.Creditor
Imports Syveza.Invoices
Public Class MasterControl_Invoices
    ''' <summary>
    ''' Copied into the missing-payment info when setMissingPaymentInfo runs; setting the property
    ''' later does not change info already stored in the session.
    ''' </summary>
    Private _showOnlyMissingInvoices As Boolean = False

    ''' <summary>
    ''' Set under _FtpProgressLock when an upload window starts, and cleared by the window thread
    ''' once its dialog closes.
    ''' </summary>
    Private _WindowLoading As Boolean = False
    Private _t As Thread = Nothing
    Private _UploadForm As frmUploadProgress = Nothing
    Private _FtpProgressLock As Object = New Object

    Private Sub ToolStripMenuItem_FocusAccounting_Click(Sender As Object, Argument As EventArgs) Handles ToolStripMenuItem_FocusAccounting.Click
        Me.ctrlMainContents.FocusAccounting()
    End Sub

    ''' <summary>
    ''' The purpose of this property is to control the SplitterMoved event, because
    ''' that event Is fired actually by splitter container during it's initialization.
    ''' In such a way, splitter gets under control by user only when initialisation 
    ''' is completed and upper and lower controls are loaded and settings it saved into database.
    ''' </summary>
    Private Property DoSetSplitters As Boolean = False

    ''' <summary>
    ''' Bound to the shared session when the control is created; filled on a background thread by
    ''' LoadcacheThread.
    ''' </summary>
    Private _credLib As New BFOnline.Creditor.Creditors(SharedSession.Session)

    Public Property ShowOnlyMissingPaymentInvoices() As Boolean
        Get
            Return _showOnlyMissingInvoices
        End Get
        Set(value As Boolean)
            _showOnlyMissingInvoices = value
        End Set
    End Property

    Public Sub Initialize()
        SharedSession.Session.Documents.CleanCache()
        SharedSession.Session.Configuration.DatabaseType = DatabaseType.SQLServer

        ' ClearCache removes every handler added here; running Initialize twice without ClearCache
        ' would attach them twice, so each event would run its handler twice.
        AddHandler SharedSession.Session.Invoices.OnTreeMenuChanged, AddressOf MenuChanged
        AddHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
        AddHandler SharedSession.Session.Documents.onBeforeUploadBatch, AddressOf ShowUploadProgress
        AddHandler SharedSession.Session.Invoices.onChangeCustomListProfile, AddressOf ChangeCustomListProfile
        AddHandler SharedSession.Session.AppHelp.HelpRequested, AddressOf ShowHelp
        AddHandler SharedSession.Session.Configuration.onLostConnection, AddressOf SelectServer

        ' Reset so that the first upload batch can open a progress window.
        _WindowLoading = False

        ' Returns at once; creditors load in the background while the rest of Initialize runs.
        LoadCache()
        SetMinInvoiceDate()
        setMissingPaymentInfo()

        SharedSession.Session.Configuration.DateDelimiterString = SharedSession.Session.Users.getSearchSetting(SharedSession.Session.Users.CurrentUser.Id, "INVOICES_DATE_DELIMITER")
        SharedSession.Session.Configuration.UseDateDelimiter = SharedSession.Session.Users.getSearchSetting(SharedSession.Session.Users.CurrentUser.Id, "USE_INVOICES_DATE_DELIMITER")

        'Load plugins
        Dim path As String = SharedSession.Session.Configuration.GetKeyValue("plugins")
        ' Plugin loading is skipped when the "plugins" key is empty or names a folder that does
        ' not exist.
        If path <> "" Then
            If IO.Directory.Exists(path) Then
                SharedSession.Session.PlugIns.PluginPath = path
                SharedSession.Session.PlugIns.LoadPlugins()
            End If
        End If

        Me.MainMenu.Initialize()
        Me.ctrlMainContents.Initialize()

        FrontFields.Initialize()

        Me.MenuTree.Initialize()

        ' Splitter positions are not applied here but on the timer's first tick, after the form
        ' has laid out.
        Me.Splittertimer.Enabled = True

        ' Runs after the child controls are initialized, so plugins receive a control whose parts
        ' are already set up.
        SharedSession.Session.PlugIns.RunPlugIns(Me)

        Statusbar.Initialize()
    End Sub

    ''' <summary>
    ''' F1 on a screen asks for help on it (AppHelp.Displayhelp); the help window shows it.
    ''' </summary>
    Private Sub ShowHelp(ByVal Context As String)
        Dim frm As New frmAppHelp
        frm.Initialize(Context)
        frm.Show()
    End Sub

    ''' <summary>
    ''' When the invoice server cannot be reached, the user picks a server to go on with, or quits.
    ''' </summary>
    Private Sub SelectServer()
        Using frm As New frmSelectServer
            frm.Initialize(True)
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub ChangeCustomListProfile()
        Me.ctrlMainContents.ChangeCustomListProfile()
    End Sub

    Private Sub SetMinInvoiceDate()
        ' Selects minimal invoice creation date to adjust invoices search date interval
        Dim minDate As Date
        ' Ascending order with TOP 1 gives the oldest non-null creation date in Items.
        Dim ds As DataSet = SharedSession.Session.Invoices.ExecuteSQL("SELECT TOP 1 created FROM Items where created is not null order by created")
        ' With no table or no rows the search range starts at today.
        If ds.Tables.Count > 0 Then
            If ds.Tables(0).Rows.Count > 0 Then
                minDate = ds.Tables(0).Rows(0)(0)
            Else
                minDate = DateTime.Today
            End If
        Else
            minDate = DateTime.Today
        End If
        SharedSession.Session.MinInvoiceDate = minDate
    End Sub

    Private Sub setMissingPaymentInfo()
        Dim bAllowedToRun As Boolean = True
        If (Not SharedSession.Session.AccessControl.Permissions.GetPermission("ERPEXPORT").Execute AndAlso Not SharedSession.Session.AccessControl.Permissions.GetPermission("STARTFLOW").Execute) Then bAllowedToRun = False
        If (SharedSession.Session.AccessControl.Permissions.GetPermission("ADMIN").Execute) Then bAllowedToRun = True

        ' When not allowed, MissingInvoiceInfo keeps whatever value it already had.
        If bAllowedToRun Then
            Dim x As Syveza.BFOnline.Library.DTO.MissingPaymentInfo = SharedSession.Session.ApiClient.MissingPaymentInfo_Get(SharedSession.Session.Invoices.CurrentDatabase.Serialnumber)
            ' A Nothing result is still stored, which clears any earlier info.
            If x IsNot Nothing Then x.ShowOnlyMissingPaymentInvoices = _showOnlyMissingInvoices
            SharedSession.Session.MissingInvoiceInfo = x
        End If
    End Sub

    Private Sub SetSplitters()
        Try
            'Retrieve user settings
            Dim nSplit1x As Integer = SharedSession.Session.UserSettings.GetSetting("INVOICE_HSPLIT_X", "0").Value
            Dim nSplit2y As Integer = SharedSession.Session.UserSettings.GetSetting("INVOICE_HSPLIT_Y", "0").Value

            'Set them on form
            If nSplit1x > 0 Then Me.SplitContainer1.SplitterDistance = nSplit1x
            If nSplit2y > 0 Then Me.SplitContainer2.SplitterDistance = nSplit2y
        Catch ex As Exception
            'Cant set that
        End Try

        ' Set even when restoring failed, so later user moves are still saved.
        DoSetSplitters = True
    End Sub

    Private Sub LoadCache()
        Dim t As New Thread(AddressOf LoadcacheThread)
        ' A background thread does not keep the process alive if the creditor load is still
        ' running at exit.
        t.IsBackground = True

        t.Start()
    End Sub

    Private Sub LoadcacheThread()
        _credLib.ClearCache()
        _credLib.LoadCreditors()
    End Sub

    Private Sub SetCaptions()
        Me.MenuTree.Initialize()
    End Sub

    ''' <summary>
    ''' Clears all cache from here and from Entity Factory. 
    ''' Should be used at disconnects or database selection change process.
    ''' </summary>
    ''' 
    Private Sub ClearCache()
        ' Here we remove referencing from other functional components that
        ' have events connected to this root object, to avoid memory leaks
        ' and enable garbage collector work.
        RemoveHandler SharedSession.Session.Documents.onBeforeUploadBatch, AddressOf ShowUploadProgress
        RemoveHandler SharedSession.Session.Invoices.OnTreeMenuChanged, AddressOf MenuChanged
        RemoveHandler SharedSession.Session.Invoices.onChangeCustomListProfile, AddressOf ChangeCustomListProfile
        RemoveHandler SharedSession.Session.AppHelp.HelpRequested, AddressOf ShowHelp
        RemoveHandler SharedSession.Session.Configuration.onLostConnection, AddressOf SelectServer

        ' Then we remove links in the Invoices class
        RemoveHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
        ' Drops the missing-payment info so that none is carried over to a new database or
        ' connection.
        SharedSession.Session.MissingInvoiceInfo = Nothing
    End Sub

    Private Sub MenuChanged(item As Syveza.Entities.TreeMenuItem)
        ' Reacts on menu selection
        Select Case item.MenuType
            ' These menu types collapse the lower panel of SplitContainer2; every other type opens
            ' it again.
            Case "URL", "ASSEMBLY", "VIEW_READONLY", "SP_READONLY"
                SplitContainer2.Panel2Collapsed = True
            Case Else
                If SplitContainer2.Panel2Collapsed = True Then SplitContainer2.Panel2Collapsed = False
        End Select
    End Sub

    Private Sub ShowUploadProgress()
        SyncLock _FtpProgressLock
            ' A batch that arrives while a window is open returns without starting another thread.
            If _WindowLoading Then Exit Sub
            _WindowLoading = True

            _t = New System.Threading.Thread(AddressOf threadedUploadwindow)

            ' A foreground thread keeps the process alive while the progress dialog is open.
            _t.IsBackground = False
            _t.Start()
        End SyncLock
    End Sub

    Private Sub threadedUploadwindow()
        ' ShowDialog runs a message loop on this thread, so the thread that raised the upload
        ' event is not blocked.
        _UploadForm = New frmUploadProgress
        _UploadForm.Initialize()
        _UploadForm.ShowDialog()

        ' Cleared without the lock after the dialog closes, so the next batch can open a new
        ' window.
        _WindowLoading = False

    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' Moves raised while the container is still being set up are not saved.
        If Not DoSetSplitters Then Exit Sub
        SharedSession.Session.UserSettings.SetValue("INVOICE_HSPLIT_X", SplitContainer1.SplitterDistance.ToString, False)
    End Sub

    Private Sub SplitContainer2_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        If Not DoSetSplitters Then Exit Sub
        SharedSession.Session.UserSettings.SetValue("INVOICE_HSPLIT_Y", SplitContainer2.SplitterDistance.ToString, False)
    End Sub

    Private Sub Splittertimer_Tick(sender As Object, e As EventArgs) Handles Splittertimer.Tick
        ' Disabled first so that the saved positions are restored only once.
        Splittertimer.Enabled = False
        SetSplitters()
    End Sub

    Public Sub OnClose()
        If Me.ctrlMainContents IsNot Nothing And Me.ctrlMainContents.cInvoicing IsNot Nothing Then
            Me.ctrlMainContents.cInvoicing.OnClose()
        End If
    End Sub

    ''' <summary>
    ''' Moves focus to the pane the main menu asks for; DocumentControl and ListControl both go to
    ''' the main contents, which gets the value to choose its inner part.
    ''' </summary>
    Private Sub MainMenu_SetFocusedControl(ctrl As enumFocusControl) Handles MainMenu.SetFocusedControl
        Select Case ctrl
            Case enumFocusControl.FolderControl
                SplitContainer1.ActiveControl = MenuTree
                MenuTree.Select()
                MenuTree.SetFocus()
                Debug.Print("MenuControl focuses")

            Case enumFocusControl.FieldsControl
                SplitContainer1.ActiveControl = FrontFields
                FrontFields.Select()
                FrontFields.SetFocus()
                Debug.Print("FieldsControl focuses")

            Case enumFocusControl.DocumentControl
                SplitContainer1.ActiveControl = Me.ctrlMainContents
                Me.ctrlMainContents.Select()
                Me.ctrlMainContents.SetFocus(ctrl)
                Debug.Print("DocumentControl focuses")

            Case enumFocusControl.ListControl
                SplitContainer1.ActiveControl = Me.ctrlMainContents
                Me.ctrlMainContents.Select()
                Me.ctrlMainContents.SetFocus(ctrl)
                Debug.Print("ListControl focuses")
        End Select

        ' For a value no case matches, ActiveControl stays as it was and only its name is logged.
        Debug.Print("ActiveControl: " + SplitContainer1.ActiveControl.Name)

    End Sub

    Private Sub MasterControl_Invoices_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
    End Sub
End Class
