' Displays the documents of the currently selected item inside a WinForms control, choosing the
' display path by file extension: Office and XML files get a button that opens them externally,
' HTML goes to an embedded WebView2 browser, and every other extension is passed to dv. Initialize
' must run before anything else, because it subscribes the session events that drive the control,
' builds the right-click zoom menu and restores the saved zoom mode. A session onShowDocument
' event reaches ShowDocument, which loads the item's document list, shows the first entry through
' DisplayFile and fills the attachments bar. ConfigureToolbar and TogglePageButtons then decide
' which toolbar buttons appear. The fields _Documents, _LastFile, _currentItemID and _ZoomMode
' carry state between these steps, and ClearCache undoes the subscriptions and resets that state.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO
Imports SyveZa.BatchFlow4.Controls.DocumentViewer
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Office.Interop


Public Class ctrldocument
    Private Enum ResizeImageMode
        Original = 0
        Width = 1
        Height = 2
    End Enum

    ''' <summary>
    ''' Values are stored as integers under MOUSE_WHEEL_MODE by SaveMouseWheelMode and read back
    ''' with CInt in Initialize, so renumbering them would change the meaning of settings that are
    ''' already saved.
    ''' </summary>
    Private Enum MouseWheelMode
        Zoom = 0
        Scroll = 1
    End Enum

    ''' <summary>
    ''' Starts as a random value per instance and is replaced by the caller's value in Initialize.
    ''' It is passed as the last argument of every FireonDisplayAccounting call made here.
    ''' </summary>
    Private CallSign As Guid = Guid.NewGuid
    ''' <summary>
    ''' Defaults to True and is changed only by the two-argument Initialize. ConfigureToolbar uses
    ''' it to show and enable print, save and mail buttons, and EmailDocument and
    ''' PrintCurrentDocument return without acting when it is False.
    ''' </summary>
    Private Exportable As Boolean = True

#Region "Public Methods"
    ''' <summary>
    ''' ShowDocument replaces this list with the result of GetDocumentList, and
    ''' AddAttachmentsToAttachmentsBar then appends the folder attachments to the same list. Element
    ''' 0 is treated as the main document: it becomes CurrentFile, gets the DOCUMENT button, and its
    ''' Id keys the per-page rotation attribute.
    ''' </summary>
    Private _Documents As New List(Of Syveza.Entities.Document)
    ''' <summary>
    ''' When False, DisplayFile clears the display instead of showing a file, unless it is called
    ''' with Force. btnShowDoc toggles this flag.
    ''' </summary>
    Private _AutoShowDoc As Boolean = True
    ''' <summary>
    ''' Set by DisplayFile before the auto-show check, so it holds the last requested document even
    ''' when that document was not displayed. SetDocActive and btnShowDoc redisplay it, and the
    ''' accounting and mail actions read its ItemId and path.
    ''' </summary>
    Private _LastFile As Syveza.Entities.Document = Nothing
    Private _OriginalImage As Image
    ''' <summary>
    ''' Reset to 0 by ShowDocument and set only when dv reports more than one page, so a single-page
    ''' document leaves it at 0. pb_MouseDown uses it to ignore page navigation on such documents.
    ''' </summary>
    Private _PageCount As Integer = 0
    Private _CurrentPage As Integer = 0
    ''' <summary>
    ''' Holds the DocIds related to the current row. It is Nothing when there are none, and
    ''' btnRelations is hidden in that case.
    ''' </summary>
    Private _Relations As List(Of Integer)

#End Region

    Private _DefaultImageResizeMode As ResizeImageMode = ResizeImageMode.Width

    ''' <summary>
    ''' ExtraScreen hides btnShowDoc here, btnAcounting in SecureAccounting, and btnRelations and
    ''' btnCollapse in ConfigureToolbar.
    ''' </summary>
    Private _Displaymode As DisplayMode = DisplayMode.Normal
    ''' <summary>
    ''' Read once in Initialize from the Execute flag of the READONLY permission. ConfigureToolbar
    ''' hides the relations and accounting buttons when it is True.
    ''' </summary>
    Private _ReadonlyUser As Boolean = False

    ''' <summary>
    ''' Raised by btnShowDoc and btnCollapse: Close when the document area is hidden and Open when
    ''' it is shown again.
    ''' </summary>
    Public Event onCollapse(ByVal Mode As Enumerations.CollapseMode)
    ''' <summary>
    ''' The persistent zoom choice, stored as an integer under DOCUMENTZOOM. The Standard view
    ''' submenu, the zoom buttons and the btnZoom cycle change it, while the ZOOM submenu and the
    ''' keyboard shortcuts only set dv.ZoomMode and leave it untouched.
    ''' </summary>
    Private _ZoomMode As ZoomModes = ZoomModes.FitToWidth
    Private _GdFilename As String = String.Empty
    ''' <summary>
    ''' Built in Initialize. Items(0) is the Standard view submenu with Tag 0 and Items(1) is the
    ''' ZOOM submenu with Tag 1. It opens when the right mouse button is released over dv.
    ''' </summary>
    Private _cms As New ContextMenuStrip
    Private _isZoomArea As Boolean = False
    Private _mouseWheelMode As MouseWheelMode = MouseWheelMode.Scroll

    ''' <summary>
    ''' Assigns Exportable before the shared setup runs. It then restores the attachments bar from
    ''' the SHOW_ATTACHMENTS user setting, which is shown only when the stored text is exactly
    ''' "true"; a missing setting falls back to "false". showAttachments writes the same setting
    ''' back each time it runs.
    ''' </summary>
    Public Sub Initialize(ByVal CallSign As Guid, ByVal Exportable As Boolean)
        Me.Exportable = Exportable
        Me.Initialize(CallSign)

        If SharedSession.Session.UserSettings.GetSetting("SHOW_ATTACHMENTS", "false").Value = "true" Then
            showAttachments(True)
        Else
            showAttachments(False)
        End If
    End Sub

    ''' <summary>
    ''' AddHandler adds a new subscription on every call. Calling this twice without ClearCache in
    ''' between therefore makes every session event run its handler twice.
    ''' </summary>
    Public Sub Initialize(ByVal CallSign As Guid)
        Try
            dv.Initialize()

            ' Empties the context menu so that the two submenus added further down are not
            ' appended a second time when Initialize runs again.
            If _cms IsNot Nothing And _cms.Items IsNot Nothing Then _cms.Items.Clear()

            Me.CallSign = CallSign
            ' Starts hidden; the two-argument overload shows the bar again afterwards if the user
            ' setting asks for it.
            AttachmentsBar.Visible = False

            ' ClearCache removes exactly these six subscriptions. The onClearAllCache handler is
            ' ClearCache itself, so that event detaches the control from all six.
            AddHandler SharedSession.Session.Invoices.onShowDocument, AddressOf ShowDocument
            AddHandler SharedSession.Session.Invoices.onDisplayNoDocument, AddressOf onDisplayNoDocument
            AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
            AddHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
            AddHandler SharedSession.Session.Invoices.OnTreeMenuChanged, AddressOf OnTreeMenuChanged
            AddHandler SharedSession.Session.AccessControl.onSecurityContextChanged, AddressOf SecurityContextchanged

            '--- Hent rettigheder
            _ReadonlyUser = DirectCast(SharedSession.Session.AccessControl.Permissions.GetPermission("READONLY"), Syveza.Entities.AccessProfile).Execute

            ' Ensures a filecache folder exists under the local user app-data path.
            ' Directory.CreateDirectory also creates any missing parent folders.
            Dim CachePath As String = Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "filecache\")
            If Not Directory.Exists(CachePath) Then Directory.CreateDirectory(CachePath)

            Dim _scrollStep1 As Short = 30
            Dim _scrollStep2 As Short = 10

            If Not Short.TryParse(SharedSession.Session.Configuration.GetKeyValue("picture_scroll_large"), _scrollStep1) Then _scrollStep1 = 30
            If Not Short.TryParse(SharedSession.Session.Configuration.GetKeyValue("picture_scroll_small"), _scrollStep2) Then _scrollStep2 = 10
            If _scrollStep1 >= 100 Then _scrollStep1 = 30

            ' Puts the control into its empty state before any document arrives: buttons are
            ' disabled, dv is cleared, and accounting is signalled for Guid.Empty.
            onDisplayNoDocument()

            PgDownToolStripMenuItem.Visible = False
            PgUpToolStripMenuItem.Visible = False

            SetCaptions()
            ' The Execute flag of the ZONEOCR permission controls both the OCR button and the
            ' separator next to it.
            Dim definedOCR = DirectCast(SharedSession.Session.AccessControl.Permissions.GetPermission("ZONEOCR"), Syveza.Entities.AccessProfile).Execute
            btnOCR.Visible = definedOCR
            ToolStripSeparator4.Visible = definedOCR

            ' The saved zoom is restored only when DOCUMENTZOOM holds text. The mouse-wheel mode
            ' is read in the same Try, so it is loaded only when a zoom value exists. If
            ' DOCUMENTZOOM fails to convert, both fields keep their defaults; if only the wheel
            ' value fails, the zoom is still applied.
            If SharedSession.Session.UserSettings.GetSetting("DOCUMENTZOOM", "").Value <> "" Then
                Try
                    _ZoomMode = CInt(SharedSession.Session.UserSettings.GetSetting("DOCUMENTZOOM", "").Value)
                    _mouseWheelMode = CInt(SharedSession.Session.UserSettings.GetSetting("MOUSE_WHEEL_MODE", "").Value)
                Catch ex As Exception
                End Try
            End If
            ' Item order sets the item Tags 0, 1 and 2, which selectToolStripMenuItem maps to
            ' FitToHeight, FitToWidth and FitToSize. Reordering this list would change which mode
            ' each entry applies.
            addSubmenuToContextMenu(SharedSession.Session.Translate.GetText("Standard_View"), New List(Of String)({SharedSession.Session.Translate.GetText("HEIGHT"), SharedSession.Session.Translate.GetText("WIDTH"), SharedSession.Session.Translate.GetText("ORIGINAL")}), 0)
            ' Builds the Tag 1 submenu. addSubmenuToContextMenu gives its items the Ctrl+Shift+H,
            ' W and O shortcuts by position, the same keys that dv_KeyDown handles.
            addSubmenuToContextMenu(SharedSession.Session.Translate.GetText("ZOOM"), New List(Of String)({SharedSession.Session.Translate.GetText("TO_HEIGTH"), SharedSession.Session.Translate.GetText("TO_WIDTH"), SharedSession.Session.Translate.GetText("TO_ORIGINAL")}), 1)

            ' Syncs the check mark with the restored mode. setStandartViewSelected goes through
            ' selectToolStripMenuItem, so it also applies the mode to dv and saves it again. Any
            ' value other than height or width selects item 2, which sets FitToSize.
            Select Case _ZoomMode
                Case ZoomModes.FitToHeight
                    setStandartViewSelected(0)
                Case ZoomModes.FitToWidth
                    setStandartViewSelected(1)
                Case Else
                    setStandartViewSelected(2)
            End Select

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.Initialize():" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads _currentItemID, so the caller must set that field first; ShowDocument does so just
    ''' before calling. Each run clears the bar and rebuilds it with one button per document. The
    ''' button Name holds the document Id, which AttachmentsBar_ItemClicked uses to find the
    ''' document again. An empty list leaves the bar empty.
    ''' </summary>
    Private Sub AddAttachmentsToAttachmentsBar(_Documents As List(Of Syveza.Entities.Document))
        Dim attachments = SharedSession.Session.Documents.GetDocumentsInFolder(_currentItemID, True)
        ' The parameter refers to the list passed by the caller. ShowDocument passes the field
        ' itself, so the attachments end up in _Documents as well.
        _Documents.AddRange(attachments)
        AttachmentsBar.Items.Clear()
        Dim buttons = New List(Of ToolStripButton)()
        If _Documents.Count > 0 Then
            For Each doc In _Documents
                Dim _currentToolStripButton = New ToolStripButton()
                _currentToolStripButton.Text = doc.OrgFilename
                _currentToolStripButton.Name = doc.Id.ToString()
                _currentToolStripButton.Image = My.Resources.attachment_no
                _currentToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                _currentToolStripButton.CheckState = CheckState.Unchecked
                _currentToolStripButton.Checked = False
                ' The match is by Id, so any later entry with the same Id as the first document is
                ' also labelled DOCUMENT and checked.
                If doc.Id = _Documents(0).Id Then
                    _currentToolStripButton.Text = SharedSession.Session.Translate.GetText("DOCUMENT")
                    _currentToolStripButton.CheckState = CheckState.Checked
                    _currentToolStripButton.Checked = True
                    _currentToolStripButton.Image = My.Resources.DocumentHS
                End If
                buttons.Add(_currentToolStripButton)
            Next
        End If
        AttachmentsBar.Items.AddRange(buttons.ToArray)
    End Sub
    ''' <summary>
    ''' Adds a top-level item whose Tag is index, with children tagged 0, 1, 2 and so on in list
    ''' order. Only index 1 gets keyboard shortcuts and a separator.
    ''' </summary>
    Private Sub addSubmenuToContextMenu(ByVal subName As String, ByVal items As List(Of String), ByVal index As Long)
        Dim subMenu As ToolStripMenuItem = _cms.Items.Add(subName)
        subMenu.Tag = index
        Dim count As Long = 0
        For Each item As String In items
            Dim val1 As Keys
            ' Shortcuts are assigned by position: the first three items get H, W and O, and any
            ' further item gets R, each combined with Ctrl+Shift.
            If index = 1 Then
                Select Case count
                    Case 0
                        val1 = Keys.H Or Keys.Control Or Keys.Shift
                    Case 1
                        val1 = Keys.W Or Keys.Control Or Keys.Shift
                    Case 2
                        val1 = Keys.O Or Keys.Control Or Keys.Shift
                    Case Else
                        val1 = Keys.R Or Keys.Control Or Keys.Shift
                End Select

                Dim mnu As New ToolStripMenuItem(item, Nothing, New EventHandler(AddressOf menuChoice), val1)
                mnu.Tag = count
                subMenu.DropDownItems.Add(mnu)
                count += 1
                ' The check runs after count is incremented, so with three items the separator is
                ' added after the second item, just before the last one. From that point the
                ' DropDownItems position of the Tag 1 submenu is one higher than the item's Tag;
                ' for example, the third item sits at position 3.
                If index = 1 And count = items.Count - 1 Then
                    subMenu.DropDownItems.Add(New ToolStripSeparator)
                End If
            ElseIf index = 2 Then
                If count = 0 Then
                    val1 = Keys.Z Or Keys.Control Or Keys.Shift
                Else
                    val1 = Keys.S Or Keys.Control Or Keys.Shift
                End If

                Dim mnu As New ToolStripMenuItem(item, Nothing, New EventHandler(AddressOf menuChoice), val1)
                mnu.Tag = count
                subMenu.DropDownItems.Add(mnu)
                count += 1
                If index = 1 And count = items.Count - 1 Then
                    subMenu.DropDownItems.Add(New ToolStripSeparator)
                End If
            Else
                Dim mnu As New ToolStripMenuItem(item, Nothing, New EventHandler(AddressOf menuChoice))
                mnu.Tag = count
                subMenu.DropDownItems.Add(mnu)
                count += 1
                If index = 1 And count = items.Count - 1 Then
                    subMenu.DropDownItems.Add(New ToolStripSeparator)
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' A single handler serves every submenu item; the dispatch is done on the Tag values in
    ''' selectToolStripMenuItem.
    ''' </summary>
    Private Sub menuChoice(sender As Object, e As EventArgs)
        Dim mnuitem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        selectToolStripMenuItem(mnuitem)

    End Sub
    ''' <summary>
    ''' Dispatches on the parent's Tag (OwnerItem.Tag) and then on the item's own Tag. Only submenus
    ''' whose Tag is not 1 behave like radio groups: the chosen item is checked and its siblings are
    ''' unchecked. The loop declares every sibling as ToolStripMenuItem, which holds because the
    ''' separator exists only in the Tag 1 submenu, and that submenu is excluded here.
    ''' </summary>
    Private Sub selectToolStripMenuItem(selected As ToolStripMenuItem)
        If selected.OwnerItem.Tag <> 1 Then
            selected.Checked = True
            Dim mnurs As ToolStripMenuItem
            For Each mnurs In selected.Owner.Items
                If mnurs.Checked And Not mnurs.Equals(selected) Then
                    mnurs.Checked = False
                End If
            Next
        End If


        Select Case selected.OwnerItem.Tag
            Case 0
                Select Case selected.Tag

                    ' Persistent choices set _ZoomMode first, so the btnZoom cycle continues from
                    ' the new mode, then apply it to dv and save it.
                    Case 0
                        Try
                            _ZoomMode = ZoomModes.FitToHeight
                            dv.ZoomMode = _ZoomMode
                            SaveZoom()
                        Catch ex As Exception
                            SharedSession.Session.Exceptions.Report("ctrlDocument.menuChoice():" & ex.Message, ex)
                        End Try
                    Case 1
                        Try
                            _ZoomMode = ZoomModes.FitToWidth
                            dv.ZoomMode = _ZoomMode
                            SaveZoom()
                        Catch ex As Exception
                            SharedSession.Session.Exceptions.Report("ctrlDocument.menuChoice():" & ex.Message, ex)
                        End Try
                    Case Else
                        Try
                            _ZoomMode = ZoomModes.FitToSize
                            dv.ZoomMode = _ZoomMode
                            SaveZoom()
                        Catch ex As Exception
                            SharedSession.Session.Exceptions.Report("ctrlDocument.menuChoice():" & ex.Message, ex)
                        End Try
                End Select
            ' ZOOM submenu choices change only dv.ZoomMode. _ZoomMode and the stored setting stay
            ' as they were, so the next btnZoom click cycles from the standard view.
            Case 1
                Select Case selected.Tag

                    Case 0
                        Try
                            dv.ZoomMode = ZoomModes.FitToHeight
                        Catch ex As Exception
                            SharedSession.Session.Exceptions.Report("ctrlDocument.menuChoice():" & ex.Message, ex)
                        End Try
                    Case 1
                        Try
                            dv.ZoomMode = ZoomModes.FitToWidth
                        Catch ex As Exception
                            SharedSession.Session.Exceptions.Report("ctrlDocument.menuChoice():" & ex.Message, ex)
                        End Try
                    Case 2
                        Try
                            dv.ZoomMode = ZoomModes.FitToSize
                        Catch ex As Exception
                            SharedSession.Session.Exceptions.Report("ctrlDocument.menuChoice():" & ex.Message, ex)
                        End Try
                    Case Else
                        Try
                            If (_isZoomArea) Then
                            End If
                        Catch ex As Exception
                            SharedSession.Session.Exceptions.Report("ctrlDocument.menuChoice():" & ex.Message, ex)
                        End Try
                    End Select
            Case Else
                Select Case selected.Tag
                    Case 0
                    Case Else
                End Select
                ' For any other parent, the item's Tag is stored as the wheel mode, where 0 means
                ' Zoom and 1 means Scroll, and then saved.
                _mouseWheelMode = selected.Tag
                SaveMouseWheelMode()

        End Select

    End Sub

    ''' <summary>
    ''' Only when ACCOUNTING_KEEP_OPEN is exactly "0" and the accounting button is checked.
    ''' BtnAccountingClick then unchecks it, fires Hide and stores SHOW_ACCOUNTING as False. Any
    ''' other value, including a missing one, leaves accounting as it is.
    ''' </summary>
    Private Sub OnTreeMenuChanged(Item As Entities.TreeMenuItem)
        Try
            If SharedSession.Session.Configuration.GetKeyValue("ACCOUNTING_KEEP_OPEN") = "0" Then
                If btnAcounting.Checked Then BtnAccountingClick()
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.onTreeMenuChanged():" & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the document state but not the display. Once this has run, no further onShowDocument
    ''' events reach the control until Initialize is called again.
    ''' </summary>
    Public Sub ClearCache()
        Try
            RemoveHandler SharedSession.Session.Invoices.onShowDocument, AddressOf ShowDocument
            RemoveHandler SharedSession.Session.Invoices.onDisplayNoDocument, AddressOf onDisplayNoDocument
            RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
            RemoveHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
            RemoveHandler SharedSession.Session.AccessControl.onSecurityContextChanged, AddressOf SecurityContextchanged
            RemoveHandler SharedSession.Session.Invoices.OnTreeMenuChanged, AddressOf OnTreeMenuChanged

            _Documents.Clear()
            _LastFile = Nothing
            _OriginalImage = Nothing
            _PageCount = 0
            _CurrentPage = 0
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.ClearCache():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies the accounting visibility rules whenever the session's security context changes.
    ''' </summary>
    Private Sub SecurityContextchanged()
        Try
            SecureAccounting()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.SecurityContextChanged():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Subscribed to onLanguageChanged, so captions are re-read from the translation service every
    ''' time the language changes.
    ''' </summary>
    Public Sub SetCaptions()
        Try
            btnShowDoc.Text = SharedSession.Session.Translate.GetText("SHOWDOC")
            btnOptimizeOCR.Text = SharedSession.Session.Translate.GetText("OCR_OPTIMIZE_BTN")
            btnZoomWidth.Text = SharedSession.Session.Translate.GetText("AUTOWIDTH")
            btnZoomOriginal.Text = SharedSession.Session.Translate.GetText("ORIGINAL")
            btnSave.Text = SharedSession.Session.Translate.GetText("SAVEDOC")
            btnNextPAge.Text = SharedSession.Session.Translate.GetText("PAGE_NEXT")
            btnPrevPage.Text = SharedSession.Session.Translate.GetText("PAGE_PREV")
            BtnFirstPage.Text = SharedSession.Session.Translate.GetText("PAGE_FIRST")
            BtnLastPage.Text = SharedSession.Session.Translate.GetText("PAGE_LAST")
            btnSendMail.Text = SharedSession.Session.Translate.GetText("SEND_MAIL")
            btnZoomHeight.Text = SharedSession.Session.Translate.GetText("AUTOHEIGHT")
            btnAcounting.Text = SharedSession.Session.Translate.GetText("ACCOUNTING")
            btnRotate.Text = SharedSession.Session.Translate.GetText("ROTATE")
            btnShowAttachments.Text = SharedSession.Session.Translate.GetText("SHOW_ATTACHMENTS")
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.SetCaptions():" & ex.Message, ex)
        End Try
    End Sub
    Public Property Displaymode() As DisplayMode
        Get
            Return _Displaymode
        End Get
        Set(ByVal value As DisplayMode)
            ' Only btnShowDoc reacts right away. The other ExtraScreen effects appear the next
            ' time ConfigureToolbar or SecureAccounting runs.
            _Displaymode = value
            If value = DisplayMode.ExtraScreen Then
                btnShowDoc.Visible = False
            Else
                btnShowDoc.Visible = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' A public entry point for the full empty state, which also signals accounting for Guid.Empty.
    ''' </summary>
    Public Sub ClearDocument()
        Try
            onDisplayNoDocument()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.ClearDocument():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub onDisplayNoDocument()
        onDisplayNoDocument(False)
    End Sub

    ''' <summary>
    ''' Returns the control to showing nothing. ConfigureToolbar("") hides the export buttons and
    ''' the page buttons, dv is cleared, and _currentItemID becomes Guid.Empty. When
    ''' ExcludeAccounting is True the accounting panel is not signalled; btnShowDoc uses this so
    ''' that hiding the document keeps accounting as it was.
    ''' </summary>
    Private Sub onDisplayNoDocument(ExcludeAccounting As Boolean)
        Try
            btnSave.Enabled = False
            btnSendMail.Enabled = False
            btnRotate.Enabled = False
            btnZoom.Enabled = False
            webView.Visible = False
            Me.ConfigureToolbar("")

            ErrLabel.Visible = False
            btnZoom.Enabled = False
            btnCollapse.Enabled = False
            dv.Visible = False
            dv.Clear()
            btnOCR.Enabled = False
            _gdImageId = 0
            _currentItemID = Guid.Empty
            If Not ExcludeAccounting Then
                ShowAccounting(Guid.Empty)
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.ondisplayNodocument: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' In ExtraScreen mode the button is hidden and no accounting event is fired. Otherwise the
    ''' Read flag of the Accounting permission for the current security context decides. With the
    ''' permission, the panel is opened automatically only when ACCOUNTING_KEEP_OPEN is "1" and
    ''' SHOW_ACCOUNTING is true. Without it, the button is hidden and Hide is fired.
    ''' </summary>
    Private Sub SecureAccounting()
        Try
            If _Displaymode = DisplayMode.ExtraScreen Then
                btnAcounting.Visible = False
                Return
            End If

            If DirectCast(SharedSession.Session.AccessControl.Permissions.GetPermission(SharedSession.Session.AccessControl.SecurityContext, "Accounting"), Syveza.Entities.AccessProfile).Read Then
                btnAcounting.Visible = True
                btnAcounting.Enabled = True

                ' BtnAccountingClick stores Boolean.TrueString or Boolean.FalseString, so CBool
                ' reads "True" or "False"; a missing setting defaults to False.
                Dim accIsOn As Boolean = CBool(SharedSession.Session.UserSettings.GetSetting("SHOW_ACCOUNTING", Boolean.FalseString).Value)
                If (SharedSession.Session.Configuration.GetKeyValue("ACCOUNTING_KEEP_OPEN") = "1") And accIsOn Then
                    btnAcounting.Checked = True
                    SharedSession.Session.Accounting.FireonDisplayAccounting(DisplayAccounting.Show, Guid.Empty, CallSign)
                End If
            Else
                btnAcounting.Visible = False
                btnAcounting.Enabled = False
                SharedSession.Session.Accounting.FireonDisplayAccounting(DisplayAccounting.Hide, Guid.Empty, CallSign)
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.SecureAccounting():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Set only after ShowDocument has displayed a document. onDisplayNoDocument and both exception
    ''' paths of ShowDocument reset it to Guid.Empty.
    ''' </summary>
    Private _currentItemID As Guid = Guid.Empty


    ''' <summary>
    ''' Handler for the session's onShowDocument. Page counters are reset and accounting permissions
    ''' are re-checked before the list is loaded. A Nothing list clears silently, while an empty
    ''' list clears and shows NODOCUMENT. Otherwise the first document becomes CurrentFile and is
    ''' displayed, accounting is signalled for ItemId, relations are set up, and the attachments bar
    ''' is built.
    ''' </summary>
    Public Sub ShowDocument(ByVal ItemId As Guid)
        Try
            Dim Start As DateTime = Date.Now
            _CurrentPage = 0
            _PageCount = 0

            SecureAccounting()

            SharedSession.Session.Invoices.DebugMessage("ctrlDocument.ShowDocument", ItemId.ToString)
            ErrLabel.Visible = False

            Try
                _Documents = SharedSession.Session.Invoices.GetDocumentList(ItemId)

                If _Documents Is Nothing Then
                    onDisplayNoDocument()
                    Exit Sub
                End If

                If _Documents.Count < 1 Then
                    onDisplayNoDocument()
                    DisplayError(SharedSession.Session.Translate.GetText("NODOCUMENT"))
                    Exit Sub
                Else
                    SharedSession.Session.Invoices.CurrentFile = _Documents(0)
                End If


                ' Only the first document is displayed; the other entries can be reached through
                ' the attachments bar.
                DisplayFile(_Documents(0))

                ' Runs after DisplayFile. If DisplayFile cleared the view, it has signalled
                ' Guid.Empty, and this call then sends the real ItemId.
                ShowAccounting(ItemId)


                '--- Set relations
                Dim dr As DataRow = SharedSession.Session.Invoices.CurrentRow
                ' Relations are looked up by the DocId column of the session's current row. The
                ' button appears only when at least one related id comes back.
                If dr IsNot Nothing Then
                    Dim Relations As List(Of Integer) = SharedSession.Session.Invoices.GetItemRelations(dr("DocId"))
                    If Relations.Count > 0 Then
                        btnRelations.Visible = True
                        _Relations = Relations
                    Else
                        btnRelations.Visible = False
                        _Relations = Nothing
                    End If
                Else
                    btnRelations.Visible = False
                    _Relations = Nothing
                End If

                ' Assigned before AddAttachmentsToAttachmentsBar, which reads this field to find
                ' the attachment folder.
                _currentItemID = ItemId
                AddAttachmentsToAttachmentsBar(_Documents)

                ' All three conditions are required: a PaperflowId on the current row,
                ' UseOcrOptimizeFeature = "1", and the OCROPTIMIZEORDER execute permission. The
                ' last two are joined with And, which does not short-circuit, so both are evaluated.
                If (dr IsNot Nothing AndAlso Not String.IsNullOrEmpty(dr("PaperflowId").ToString())) And SharedSession.Session.Configuration.GetKeyValue("UseOcrOptimizeFeature") = "1" And DirectCast(SharedSession.Session.AccessControl.SecurityContextPermissions("OCROPTIMIZEORDER"), Syveza.Entities.AccessProfile).Execute Then
                    btnOptimizeOCR.Visible = True
                Else
                    btnOptimizeOCR.Visible = False
                End If
            Catch ex As Exception
                ' Load failures are shown in ErrLabel as the translated message, the exception
                ' message and the stack trace, instead of being passed to the exception reporter.
                _currentItemID = Guid.Empty
                DisplayError(SharedSession.Session.Translate.GetText("ERR_SHOWDOC") & ControlChars.NewLine & ex.Message & ControlChars.NewLine & ex.StackTrace)
            End Try

            '--- Stoptid 
            Dim StopTime As DateTime = Date.Now
            Dim workTime As TimeSpan = StopTime - Start
            Dim dbg As String = ""

        Catch ex As Exception
            _currentItemID = Guid.Empty
            SharedSession.Session.Exceptions.Report("ctrlDocument.ShowDocument(): " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Shows the message and hides the web view. dv is left untouched, which is why the NODOCUMENT
    ''' path calls onDisplayNoDocument first.
    ''' </summary>
    Private Sub DisplayError(ByVal Message As String)
        Try
            Me.ErrLabel.Text = Message
            Me.ErrLabel.Visible = True
            webView.Visible = False
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.DisplayError():" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' A Nothing document only hides lblNotFound and changes no other state. Otherwise the steps
    ''' run in this order: record _LastFile, honour auto-show, prefer the cache copy, download when
    ''' the base folder is ftp, check the file exists, dispatch by extension, and configure the
    ''' toolbar from the file name.
    ''' </summary>
    Private Sub DisplayFile(ByVal f As Syveza.Entities.Document, Optional ByVal Force As Boolean = False)
        Try
            lblNotFound.Visible = False
            If f Is Nothing Then Exit Sub

            Dim fn As String = f.LocalReadonlyFilePath
            _LastFile = f
            _gdImageId = 0

            ' Without Force, a hidden document area clears the display. This also resets
            ' _currentItemID and signals accounting for Guid.Empty.
            If (Not _AutoShowDoc) And (Not Force) Then
                onDisplayNoDocument()
                Exit Sub
            End If

            '--- Hvis Kun cache skal benyttes, fjern den originale fil fra listen
            '--- over de filer der skal vises.
            If SharedSession.Session.Configuration.CacheFolderOnly Then
                Dim cacheFilpath As String = String.Empty
                ' The cache copy replaces fn only when the cache folder is reachable and the
                ' cached file exists. Otherwise the original local path is kept.
                If SharedSession.Session.CompanyCache.CacheFolderAccessAble Then
                    cacheFilpath = SharedSession.Session.CompanyCache.GetCacheFilePath(f)
                    If File.Exists(cacheFilpath) Then fn = cacheFilpath
                End If
            End If

            SharedSession.Session.Invoices.DebugMessage("ctrlDocument.LoadFile", "")

            Try
                '--- Hvis BaseFolder begynder med ftp, så forsøg at hente filerne via webservice
                If SharedSession.Session.Configuration.BaseFolder.ToLower.StartsWith("ftp:") Then
                    ' The download is tried only when the base folder starts with "ftp:" (compared
                    ' in lower case) and the file is missing. Both cursor properties are set and
                    ' the control is refreshed, so the wait cursor is painted before the blocking
                    ' download call.
                    If Not File.Exists(fn) Then
                        Cursor.Current = Cursors.WaitCursor
                        Me.Cursor = Cursors.WaitCursor
                        Me.Refresh()

                        SharedSession.Session.Documents.EnsureDownload(f)
                        Me.Cursor = Cursors.Default
                    End If
                End If

                ' onDisplayNoDocument runs first, and the not-found label is set afterwards so
                ' that it stays visible.
                If Not File.Exists(fn) Then
                    onDisplayNoDocument()
                    lblNotFound.Text = SharedSession.Session.Translate.GetText("FILE_NOT_FOUND")
                    lblNotFound.Visible = True
                    Exit Sub
                End If

                ' Reset on every call so that a path stored by an earlier Office document does not
                ' stay attached to the button.
                btnShowIe.Visible = False
                btnShowIe.Tag = Nothing

                ' The dispatch uses the document's own extension, not the extension of fn, which
                ' may be a cache path.
                Dim ext As String = f.FileExtension.ToLower

                Select Case ext
                    Case ".ppt", ".pptx", ".doc", ".docx", ".xls", ".xlsx", ".xml"

                        '-- samlet for ppt,doc,xls, der åbner eksternt
                        dv.Visible = False
                        ' For example, a ".docx" document gets the caption SHOWDOC followed by "
                        ' (DOCX)". The path stored in Tag is what btnShowIe_Click opens.
                        btnShowIe.Text = SharedSession.Session.Translate.GetText("SHOWDOC") & " (" & f.FileExtension.ToUpper.Replace(".", "") & ")"
                        btnShowIe.Tag = fn
                        TogglePageButtons(False)
                        btnOCR.Enabled = False
                        btnShowIe.Visible = True
                        btnOCR.Visible = False

                    Case ".html", ".htm"
                        dv.Visible = False
                        ' When the browser has not finished initializing, initializeWebView is
                        ' started without being awaited, and Source is assigned right after it.
                        ' _webViewInitialized becomes True only in the InitializationCompleted
                        ' handler.
                        If _webViewInitialized Then
                            webView.Source = New Uri(fn)
                        Else
                            Dim i = initializeWebView()
                            webView.Source = New Uri(fn)
                        End If
                        If Not webView.Dock.Equals(DockStyle.Fill) Then webView.Dock = DockStyle.Fill
                        webView.Visible = True
                        TogglePageButtons(False)
                        btnOCR.Enabled = False
                    ' Every other extension is handed to dv.ShowDocument. The page controls appear
                    ' only when dv.PageCount is above 1. For example, four pages give the label
                    ' "1/4", with previous and first disabled and next and last enabled.
                    Case Else
                        dv.Visible = False
                        If Not dv.Dock.Equals(DockStyle.Fill) Then dv.Dock = DockStyle.Fill
                        dv.Visible = True
                        webView.Visible = False
                        dv.ShowDocument(fn)
                        _GdFilename = fn
                        txtocr.Visible = False
                        btnOCR.Checked = False
                        btnOCR.Enabled = True
                        btnRotate.Enabled = True
                        btnZoom.Enabled = True
                        If dv.PageCount > 1 Then
                            _PageCount = dv.PageCount
                            TogglePageButtons(True)
                            _CurrentPage = 1
                            btnPrevPage.Enabled = False
                            btnNextPAge.Enabled = True
                            BtnLastPage.Enabled = True
                            BtnFirstPage.Enabled = False
                            _CurrentPage = 1
                            lblPageCount.Text = "1/" & _PageCount.ToString
                        Else
                            TogglePageButtons(False)
                        End If
                        dv.Visible = True
                End Select

                ' Runs after the extension branch and uses f.Filename. Only names ending in .PDF
                ' or .TIF keep the page-button state set above, because the other branches of
                ' ConfigureToolbar hide the page buttons.
                ConfigureToolbar(f.Filename)

            Catch ex As Exception
                SharedSession.Session.Exceptions.Report("ctrlDocument.DisplayFile(" & fn & "):" & ex.Message, ex)
            End Try
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.DisplayFile_Master():" & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' The suffix checks are case-insensitive because the name is upper-cased. An empty name stands
    ''' for "no document": export buttons are hidden and zoom and collapse are disabled. The
    ''' ExtraScreen and read-only blocks run last, so they override anything set in the branches.
    ''' </summary>
    Public Sub ConfigureToolbar(ByVal FileName As String)
        Try
            If FileName.ToUpper.EndsWith(".PDF") Then
                btnCollapse.Enabled = True
                btnPrint.Visible = Exportable
                btnPrint.Enabled = Exportable
                btnSave.Visible = Exportable
                btnSave.Enabled = Exportable
                btnSendMail.Visible = Exportable
                btnSendMail.Enabled = Exportable
                btnZoom.Visible = True
                btnZoom.Enabled = True
                ToolStripSeparator3.Visible = Exportable
            ElseIf FileName.Equals(String.Empty) Then
                btnCollapse.Enabled = False
                btnPrint.Visible = False
                btnPrint.Enabled = False
                btnSave.Visible = False
                btnSave.Enabled = False
                btnSendMail.Visible = False
                btnSendMail.Enabled = False
                btnZoom.Visible = True
                btnZoom.Enabled = False
                ToolStripSeparator3.Visible = False

                Me.TogglePageButtons(False)
            ElseIf FileName.ToUpper.EndsWith(".TIF") Then
                btnCollapse.Enabled = True
                btnPrint.Visible = Exportable
                btnPrint.Enabled = Exportable
                btnSave.Visible = Exportable
                btnSave.Enabled = Exportable
                btnSendMail.Visible = Exportable
                btnSendMail.Enabled = Exportable
                btnZoom.Visible = True
                btnZoom.Enabled = True
                ToolStripSeparator3.Visible = Exportable
            Else
                btnCollapse.Enabled = True
                btnPrint.Visible = Exportable
                btnPrint.Enabled = Exportable
                btnSave.Visible = Exportable
                btnSave.Enabled = Exportable
                btnSendMail.Visible = Exportable
                btnSendMail.Enabled = Exportable
                btnZoom.Visible = True
                btnZoom.Enabled = True

                ToolStripSeparator3.Visible = Exportable
                TogglePageButtons(False)
            End If

            If _Displaymode = DisplayMode.ExtraScreen Then
                '--- Skjul minimer ikonen i ektra screen modus
                btnRelations.Visible = False
                btnCollapse.Visible = False
            End If

            If _ReadonlyUser Then
                '--- Skjul ikoner hvis bruger er en readonly bruger.
                btnRelations.Visible = False
                btnAcounting.Visible = False
            End If

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.ConfigureToolBar(): " & ex.Message, ex)
        End Try
    End Sub

    Private Function RevBool(b As Boolean) As Boolean
        If b Then Return False Else Return True
    End Function
    ''' <summary>
    ''' Does the same as the "show" half of btnShowDoc_Click, but without raising onCollapse. Force
    ''' bypasses the auto-show flag for _LastFile.
    ''' </summary>
    Public Sub SetDocActive()
        btnShowDoc.Checked = True
        _AutoShowDoc = True
        DisplayFile(_LastFile, True)
        ControlPanel.Visible = True
    End Sub

    ''' <summary>
    ''' The check state is flipped in code. Hiding raises Close, turns auto-show off, hides the
    ''' panel and clears the view while leaving accounting alone. Showing raises Open and redisplays
    ''' _LastFile with Force.
    ''' </summary>
    Private Sub btnShowDoc_Click(sender As Object, e As EventArgs) Handles btnShowDoc.Click
        Try
            If btnShowDoc.Checked Then
                RaiseEvent onCollapse(Enumerations.CollapseMode.Close)
                btnShowDoc.Checked = False
                _AutoShowDoc = False
                ControlPanel.Visible = False
                onDisplayNoDocument(True)
            Else
                RaiseEvent onCollapse(Enumerations.CollapseMode.Open)
                btnShowDoc.Checked = True
                _AutoShowDoc = True
                DisplayFile(_LastFile, True)
                ControlPanel.Visible = True
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.btnshowDoc_Click():" & ex.Message, ex)
        End Try

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SharedSession.Session.Invoices.SaveDocumentAsFile()
    End Sub

    ''' <summary>
    ''' Shows or hides all five page controls together; it does not change their Enabled state.
    ''' </summary>
    Private Sub TogglePageButtons(Use As Boolean)
        Try
            btnNextPAge.Visible = Use
            btnPrevPage.Visible = Use
            lblPageCount.Visible = Use
            BtnFirstPage.Visible = Use
            BtnLastPage.Visible = Use

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.togglePagebuttons():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnNextPAge_Click(sender As Object, e As EventArgs) Handles btnNextPAge.Click
        NextPage()
    End Sub

    Private Sub btnPrevPage_Click(sender As Object, e As EventArgs) Handles btnPrevPage.Click
        PrevPage()
    End Sub

    ''' <summary>
    ''' Stops at the last page. For example, with PageCount 3 and CurrentPage 3 the method returns
    ''' before changing anything.
    ''' </summary>
    Private Sub NextPage()
        Try
            If dv.PageCount = dv.CurrentPage Then Exit Sub
            dv.CurrentPage = dv.CurrentPage + 1

            CheckNextPrevButtons()

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.NextPage():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub PrevPage()
        Try
            ' Stops at page 1, so the page number never drops below 1.
            If dv.CurrentPage = 1 Then Exit Sub
            dv.CurrentPage = dv.CurrentPage - 1
            CheckNextPrevButtons()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.PrevPage():" & ex.Message, ex)
        End Try
    End Sub
    Private Sub FirstPage()
        Try
            If dv.CurrentPage = 1 Then Exit Sub
            dv.CurrentPage = 1
            CheckNextPrevButtons()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.PrevPage():" & ex.Message, ex)
        End Try
    End Sub
    Private Sub LastPage()
        Try
            If dv.CurrentPage = dv.PageCount Then Exit Sub
            dv.CurrentPage = dv.PageCount
            CheckNextPrevButtons()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.PrevPage():" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Page 1 disables previous and first, and the last page disables next and last. With a single
    ''' page both blocks run, and the second re-enables BtnFirstPage, so only that one of the four
    ''' ends up enabled.
    ''' </summary>
    Private Sub CheckNextPrevButtons()
        Try
            '--- Aktiver/deaktiver næste/forrige knapperne
            If dv.CurrentPage = 1 Then
                btnPrevPage.Enabled = False
                BtnFirstPage.Enabled = False
            Else
                btnPrevPage.Enabled = True
                BtnFirstPage.Enabled = True
            End If
            If dv.PageCount = dv.CurrentPage Then
                btnNextPAge.Enabled = False
                BtnLastPage.Enabled = False
                BtnFirstPage.Enabled = True
            Else
                btnNextPAge.Enabled = True
                BtnLastPage.Enabled = True
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.CheckNextPrevButtons():" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only for multi-page documents (_PageCount above 1). The mouse's XButton1, usually "back",
    ''' goes to the previous page and XButton2 to the next.
    ''' </summary>
    Private Sub pb_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Try
            If _PageCount > 1 Then
                If e.Button = System.Windows.Forms.MouseButtons.XButton1 Then
                    PrevPage()
                End If
                If e.Button = System.Windows.Forms.MouseButtons.XButton2 Then
                    NextPage()
                End If
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.pb_MouseDown():" & ex.Message, ex)
        End Try
    End Sub
    Private Sub btnSendMail_Click(sender As Object, e As EventArgs) Handles btnSendMail.Click
        SharedSession.Session.Invoices.EmailDocument()
    End Sub
    ''' <summary>
    ''' Exits at once when Exportable is False. Otherwise it opens a new Outlook mail with the last
    ''' file attached, displays it for the user, and records DocumentEmailed against CurrentRowId.
    ''' Any failure, including a missing _LastFile, produces a message box instead of a report.
    ''' </summary>
    Private Sub EmailDocument()
        If Not Exportable Then Exit Sub

        Try
            Dim olApp As Outlook.Application = New Outlook.Application
            Dim Mail As Outlook.MailItem = CType(olApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)

            Mail.Attachments.Add(_LastFile.LocalReadonlyFilePath)
            Mail.Display()

            SharedSession.Session.Flow.AddHistoryEvent(SharedSession.Session.Invoices.CurrentRowId, HistoryEvent.DocumentEmailed, "")
        Catch ex As Exception
            MessageBox.Show(SharedSession.Session.Translate.GetText("ERR_OUTLOOK_MSG") & ControlChars.NewLine & ex.Message, SharedSession.Session.Translate.GetText("SEND_MAIL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        SharedSession.Session.Invoices.PrintDocument()
    End Sub

    ''' <summary>
    ''' Select Case True picks the first visible target, so dv takes precedence over the web view.
    ''' The web view prints through window.print(). The history event is recorded once the print
    ''' call has returned.
    ''' </summary>
    Private Async Sub PrintCurrentDocument()
        If Exportable Then
            Try
                Select Case True
                    Case dv.Visible
                        dv.Print()
                    Case webView.Visible
                        Await webView.CoreWebView2.ExecuteScriptAsync("window.print();")
                End Select
                SharedSession.Session.Flow.AddHistoryEvent(SharedSession.Session.Invoices.CurrentRowId, HistoryEvent.DocumentPrintet, "")
            Catch ex As Exception
                SharedSession.Session.Exceptions.Report("ctrlDocument.PrintDocument():" & ex.Message, ex)
            End Try
        End If
    End Sub
    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click
        SharedSession.Session.Invoices.PrintDocument()

    End Sub

    Private Sub EmailDocToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmailDocToolStripMenuItem.Click
        SharedSession.Session.Invoices.EmailDocument()

    End Sub

    Private Sub NextPaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NextPaToolStripMenuItem.Click
        NextPage()
    End Sub

    Private Sub PrevPageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrevPageToolStripMenuItem.Click
        PrevPage()
    End Sub

    Private Sub btnRelations_Click(sender As Object, e As EventArgs) Handles btnRelations.Click
        ShowRelations()
    End Sub

    ''' <summary>
    ''' Builds a list filter from the relation ids. For example, ids 12 and 15 give "##DocId in
    ''' (12,15)". Removing the last character takes off the trailing comma; the list is never empty
    ''' here because ShowDocument stores it only when it has at least one id.
    ''' </summary>
    Private Sub ShowRelations()
        Try
            If _Relations Is Nothing Then Exit Sub

            Dim sb As New System.Text.StringBuilder
            sb.Append("##DocId in (")
            For Each i As Integer In _Relations
                sb.Append(i.ToString & ",")
            Next

            Dim str As String = sb.ToString
            str = str.Substring(0, str.Length - 1) & ")"

            SharedSession.Session.Invoices.ApplyFilterToList(str)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.ShowRelations():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cycles FitToWidth, then FitToHeight, then FitToSize, then back to FitToWidth. A _ZoomMode
    ''' outside these three is left unchanged but is still applied and saved.
    ''' </summary>
    Private Sub btnZoom_ButtonClick(ByVal Sender As System.Object, ByVal Argument As System.EventArgs) Handles btnZoom.ButtonClick
        Try
            Select Case _ZoomMode
                Case ZoomModes.FitToWidth
                    _ZoomMode = ZoomModes.FitToHeight
                    setStandartViewSelected(0)
                Case ZoomModes.FitToHeight
                    _ZoomMode = ZoomModes.FitToSize
                    setStandartViewSelected(2)
                Case ZoomModes.FitToSize
                    _ZoomMode = ZoomModes.FitToWidth
                    setStandartViewSelected(1)
            End Select

            dv.ZoomMode = _ZoomMode
            SaveZoom()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.btnZoom_ButtonClick: " & ex.Message, ex)
        End Try
    End Sub
    Private Sub setMouseWheelMode(mode As MouseWheelMode)
        Dim mousewheelItem As ToolStripMenuItem = _cms.Items(2)
        Dim selected As ToolStripMenuItem = DirectCast(mousewheelItem.DropDownItems(mode), ToolStripMenuItem)
        selected.Checked = True
        Dim mnurs As ToolStripMenuItem
        For Each mnurs In selected.Owner.Items
            If mnurs.Checked And Not mnurs.Equals(selected) Then
                mnurs.Checked = False
            End If
        Next
        _mouseWheelMode = mode
        If mode = MouseWheelMode.Zoom Then

        Else

        End If

    End Sub
    ''' <summary>
    ''' Index 0 is height, 1 is width and 2 is original. Going through selectToolStripMenuItem keeps
    ''' the check marks, _ZoomMode, dv.ZoomMode and the saved setting in step.
    ''' </summary>
    Private Sub setStandartViewSelected(index As Integer)
        Dim standartViewitem As ToolStripMenuItem = _cms.Items(0)

        Dim selected As ToolStripMenuItem = DirectCast(standartViewitem.DropDownItems(index), ToolStripMenuItem)
        selected.Checked = True
        selectToolStripMenuItem(selected)
    End Sub
    Private Sub btnZoomWidth_Click(sender As Object, e As EventArgs) Handles btnZoomWidth.Click
        Try
            setStandartViewSelected(1)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.btnZoomwidth_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnZoomHeight_Click(sender As Object, e As EventArgs) Handles btnZoomHeight.Click
        Try
            setStandartViewSelected(0)


        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.btnZoomHeight_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnZoomOriginal_Click(sender As Object, e As EventArgs) Handles btnZoomOriginal.Click
        Try
            setStandartViewSelected(2)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.btnZoomOriginal_Click():" & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the enum as its integer text, which Initialize converts back with CInt.
    ''' </summary>
    Private Sub SaveZoom()
        Try
            SharedSession.Session.UserSettings.SetValue("DOCUMENTZOOM", CInt(_ZoomMode).ToString, True)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.SaveZoom():" & ex.Message, ex)
        End Try
    End Sub
    Private Sub SaveMouseWheelMode()
        Try
            SharedSession.Session.UserSettings.SetValue("MOUSE_WHEEL_MODE", CInt(_mouseWheelMode).ToString, True)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.SaveMouseWheelMode():" & ex.Message, ex)
        End Try
    End Sub
    Private Sub btnAcounting_Click(sender As Object, e As EventArgs) Handles btnAcounting.Click
        BtnAccountingClick()
    End Sub

    ''' <summary>
    ''' With no last file, the button is disabled and nothing is fired. Hiding fires the event
    ''' before saving False, and showing saves True before firing. The saved value is what
    ''' SecureAccounting reads when ACCOUNTING_KEEP_OPEN is "1".
    ''' </summary>
    Private Sub BtnAccountingClick()
        Try
            If _LastFile Is Nothing Then
                btnAcounting.Enabled = False
                Exit Sub
            End If

            Try
                If btnAcounting.Checked Then
                    btnAcounting.Checked = False
                    SharedSession.Session.Accounting.FireonDisplayAccounting(DisplayAccounting.Hide, _LastFile.ItemId, CallSign)
                    SharedSession.Session.UserSettings.SetValue("SHOW_ACCOUNTING", Boolean.FalseString)
                Else
                    btnAcounting.Checked = True
                    SharedSession.Session.UserSettings.SetValue("SHOW_ACCOUNTING", Boolean.TrueString)
                    SharedSession.Session.Accounting.FireonDisplayAccounting(DisplayAccounting.Show, _LastFile.ItemId, CallSign)
                End If
            Catch ex As Exception
                SharedSession.Session.Exceptions.Report("CtrlDocument.BtnAccountingClick():" & ex.Message, ex)
            End Try
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.btnAccountingClick_Master():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Show is sent only when the button is both checked and visible. A button hidden by
    ''' ExtraScreen mode, missing permission or a read-only user therefore always results in Hide.
    ''' </summary>
    Private Sub ShowAccounting(Item As Guid)

        Try
            Dim Mode As DisplayAccounting = DisplayAccounting.Hide

            If btnAcounting.Checked AndAlso btnAcounting.Visible Then Mode = DisplayAccounting.Show

            SharedSession.Session.Accounting.FireonDisplayAccounting(Mode, Item, CallSign)

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.ShowAccounting():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCollapse_Click(sender As Object, e As EventArgs) Handles btnCollapse.Click
        Try
            ' Checked means the area is collapsed; each click flips that state and raises the
            ' matching onCollapse mode.
            If btnCollapse.Checked Then
                btnCollapse.Checked = False
                RaiseEvent onCollapse(Enumerations.CollapseMode.Open)
            Else
                btnCollapse.Checked = True
                RaiseEvent onCollapse(Enumerations.CollapseMode.Close)
            End If

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.ibtnCollapse_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private _gdImageId As Integer = 0

    ''' <summary>
    ''' On each page change, reads attribute 0 for the main document's Id and the current page, the
    ''' same attribute that btnRotate_Click writes. Only the texts "90", "180" and "270" in the
    ''' first cell of the first row rotate the view. No data set, no rows or DBNull all give no
    ''' rotation. dv_CurrentPageChanged handles the same event.
    ''' </summary>
    Private Sub gd_PageChanged() Handles dv.CurrentPageChanged
        Try
            If _Documents.Count <= 0 Then Exit Sub
            Dim Attr As DataSet = SharedSession.Session.Invoices.ExecuteSp("p_GetDocumentAttribute",
                                                                           New SqlClient.SqlParameter("Document", _Documents(0).Id),
                                                                           New SqlClient.SqlParameter("Page", dv.CurrentPage),
                                                                           New SqlClient.SqlParameter("Attribute", 0))
            Dim rotdegree As System.Drawing.RotateFlipType = RotateFlipType.RotateNoneFlipNone
            If Attr IsNot Nothing Then
                If Attr.Tables.Count > 0 Then
                    Dim dt As DataTable = Attr.Tables(0)
                    If dt IsNot Nothing Then
                        If dt.Columns.Count > 0 Then
                            If dt.Rows.Count > 0 Then
                                Dim dr As DataRow = dt.Rows(0)
                                If dr IsNot Nothing Then
                                    Dim val As Object = dr(0)
                                    If val IsNot Nothing Then
                                        If TypeOf (val) IsNot DBNull Then
                                            Select Case val.ToString
                                                Case "90"
                                                    rotdegree = RotateFlipType.Rotate90FlipNone
                                                Case "180"
                                                    rotdegree = RotateFlipType.Rotate180FlipNone
                                                Case "270"
                                                    rotdegree = RotateFlipType.Rotate270FlipNone
                                            End Select
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            dv.ViewRotation = rotdegree
            lblPageCount.Text = dv.CurrentPage.ToString & "/" & dv.PageCount.ToString
            _CurrentPage = dv.CurrentPage
            CheckNextPrevButtons()

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.gd_pagechanged():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Puts back the normal pointer when the mouse enters the toolbar, for example after the wait
    ''' cursor set during a download.
    ''' </summary>
    Private Sub ToolBar_MouseEnter(sender As Object, e As EventArgs) Handles ToolBar.MouseEnter
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Every text change is trimmed and forwarded to the session, including a change to an empty
    ''' string.
    ''' </summary>
    Private Sub txtocr_TextChanged(sender As Object, e As EventArgs) Handles txtocr.TextChanged
        Try
            SharedSession.Session.Invoices.FireOnOCRString(txtocr.Text.Trim)

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.txtoct_TextChanged():" & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Without a stored path the button simply hides itself. If the stored path no longer exists,
    ''' the click does nothing.
    ''' </summary>
    Private Sub btnShowIe_Click(sender As Object, e As EventArgs) Handles btnShowIe.Click
        If btnShowIe.Tag Is Nothing Then
            btnShowIe.Visible = False
        Else
            Dim infn As String = btnShowIe.Tag.ToString
            If File.Exists(infn) Then
                System.Diagnostics.Process.Start(infn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each click turns the view by a quarter: Normal, 90, 180, 270, then back to Normal. The
    ''' resulting degrees are saved for the main document's current page. For example, a page at 180
    ''' becomes 270 and "270" is stored, which gd_PageChanged applies again when that page is shown
    ''' later.
    ''' </summary>
    Private Sub btnRotate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRotate.Click
        Try
            Select Case dv.ViewRotation
                Case SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.RotateNormal
                    dv.ViewRotation = SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.Rotate90
                Case SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.Rotate90
                    dv.ViewRotation = SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.Rotate180
                Case SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.Rotate180
                    dv.ViewRotation = SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.Rotate270
                Case SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.Rotate270
                    dv.ViewRotation = SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.RotateNormal
            End Select

            Dim RotVal As String = "0"
            Select Case dv.ViewRotation
                Case SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.Rotate90
                    RotVal = "90"
                Case SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.Rotate180
                    RotVal = "180"
                Case SyveZa.BatchFlow4.Controls.DocumentViewer.Rotations.Rotate270
                    RotVal = "270"
            End Select

            SharedSession.Session.Invoices.ExecuteSp("p_SetDocumentAttribute", New SqlClient.SqlParameter("Document", _Documents(0).Id),
                                                                                  New SqlClient.SqlParameter("Page", dv.CurrentPage),
                                                                                  New SqlClient.SqlParameter("Attribute", 0),
                                                                                  New SqlClient.SqlParameter("Value", RotVal))
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.btnRotate_Click: " & ex.Message, ex)
        End Try

    End Sub

    Private Sub btnOptimizeOCR_Click(sender As Object, e As EventArgs) Handles btnOptimizeOCR.Click
        Try
            ' Acts only when the current row has a PaperflowId. In Visual Basic a string compared
            ' with Nothing is compared with the empty string, so an empty URL also takes the mail
            ' path.
            If Not String.IsNullOrEmpty(SharedSession.Session.Invoices.CurrentRow("PaperflowId")) Then
                Dim optimizeOcrUrl = SharedSession.Session.ApiClient.GetOptimizationUrl(SharedSession.Session.Invoices.CurrentRow("Id"))
                If optimizeOcrUrl <> Nothing Then
                    System.Diagnostics.Process.Start(optimizeOcrUrl)
                Else
                    CreateAndOpenOptimizeOCRMail()
                End If
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("btnOptimizeOCR_Click: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the OCROptimizationMail template for the user's language and fills in the display
    ''' name, serial number, login, DocId and PaperflowId placeholders. When no template row comes
    ''' back, nothing happens.
    ''' </summary>
    Private Sub CreateAndOpenOptimizeOCRMail()
        Dim param = New List(Of Entities.QueryParameter)
        param.Add(New Entities.QueryParameter("@name", DbType.String, "OCROptimizationMail"))
        param.Add(New Entities.QueryParameter("@language", DbType.String, SharedSession.Session.Users.CurrentUser.UserInfo.LanguageKey))
        Dim emailTemplate As DataSet = SharedSession.Session.Invoices.ExecuteServerSp("p_Templates_GetConfigHeaderByNameAndLanguage", param)

        If emailTemplate IsNot Nothing AndAlso emailTemplate.Tables.Count > 0 AndAlso emailTemplate.Tables(0).Rows.Count > 0 Then
            Dim OCRTemplateMail As DataRow = emailTemplate.Tables(0).Rows(0)
            Dim header = OCRTemplateMail("TemplateHeader").ToString()
            header = header.Replace("###DISPLAY_NAME###", SharedSession.Session.Invoices.CurrentDatabase.Displayname)
            header = header.Replace("###SerialNumber###", SharedSession.Session.Invoices.CurrentDatabase.Serialnumber)
            header = header.Replace("###USER_LOGIN###", SharedSession.Session.Users.CurrentUser.UserInfo.Login)
            header = header.Replace("###DOCID###", SharedSession.Session.Invoices.CurrentRow("DocId"))
            header = header.Replace("###PAPERFLOW_ID###", SharedSession.Session.Invoices.CurrentRow("paperflowID"))

            Dim olApp As Outlook.Application = New Outlook.Application
            Dim Mail As Outlook.MailItem = TryCast(olApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
            Mail.Subject = SharedSession.Session.Translate.GetText("OPTIMIZE_OCR_HEADER")
            ' The inspector is activated before HTMLBody is read, so the body already contains
            ' what Outlook puts into a new message. The filled template is placed in front of that
            ' content.
            Mail.GetInspector().Activate()

            Dim htmlBodyText As String = Mail.HTMLBody
            Mail.HTMLBody = header + htmlBodyText

            Mail.Recipients.Add("support@vendor.example")
            Mail.Recipients.ResolveAll()
            Mail.Display()
        Else

        End If

    End Sub

    ''' <summary>
    ''' Masking with Keys.KeyCode strips the modifier bits before the key is compared. The
    ''' Ctrl+Shift zoom keys only set dv.ZoomMode and are not saved. PageDown or Ctrl+Right goes to
    ''' the next page, and PageUp or Ctrl+Left to the previous one.
    ''' </summary>
    Private Sub dv_KeyDown(sender As Object, e As KeyEventArgs) Handles dv.KeyDown
        Try
            If ((e.KeyCode And Keys.KeyCode) = Keys.H) AndAlso e.Shift AndAlso e.Control Then
                dv.ZoomMode = ZoomModes.FitToHeight
            ElseIf ((e.KeyCode And Keys.KeyCode) = Keys.W) AndAlso e.Control AndAlso e.Shift Then
                dv.ZoomMode = ZoomModes.FitToWidth
            ElseIf ((e.KeyCode And Keys.KeyCode) = Keys.O) AndAlso e.Control AndAlso e.Shift Then
                dv.ZoomMode = ZoomModes.FitToSize
            End If
            If ((e.KeyCode And Keys.KeyCode) = Keys.PageDown) Then
                NextPage()
            End If
            If ((e.KeyCode And Keys.KeyCode) = Keys.Right) AndAlso e.Control Then
                NextPage()
            End If
            If ((e.KeyCode And Keys.KeyCode) = Keys.PageUp) Then
                PrevPage()
            End If
            If ((e.KeyCode And Keys.KeyCode) = Keys.Left) AndAlso e.Control Then
                PrevPage()
            End If

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlField_KeyDown():" & ex.Message, ex)
        End Try


    End Sub

    Private Sub RECTANGLE_Click(sender As Object, e As EventArgs)
        selectToolStripMenuItem(DirectCast(_cms.Items(1), ToolStripMenuItem).DropDownItems(4))
    End Sub

    Private Sub BtnLastPage_Click(sender As Object, e As EventArgs) Handles BtnLastPage.Click
        LastPage()

    End Sub

    Private Sub BtnFirstPage_Click(sender As Object, e As EventArgs) Handles BtnFirstPage.Click
        FirstPage()

    End Sub

    Private Sub PgDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PgDownToolStripMenuItem.Click
        NextPage()

    End Sub

    Private Sub PgUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PgUpToolStripMenuItem.Click
        PrevPage()

    End Sub
    Private Sub gd_KeyPress(sender As Object, e As KeyPressEventArgs)


    End Sub
    ''' <summary>
    ''' Docking is switched off, the controls are placed at explicit locations, and docking is
    ''' switched back on. WinForms docks controls from the back of the z-order forward, so the
    ''' BringToFront sequence docks the toolbar first at the top, then the attachments bar below it,
    ''' and the Fill panel takes the remaining space. Setting the web view's Dock to None and then
    ''' Fill makes it lay out again. The choice is saved on every call.
    ''' </summary>
    Private Sub showAttachments(show As Boolean)
        ToolBar.SuspendLayout()
        AttachmentsBar.SuspendLayout()
        If Not show Then
            AttachmentsBar.Visible = False
            btnShowAttachments.CheckState = CheckState.Unchecked
            ToolBar.Dock = DockStyle.None
            ControlPanel.Dock = DockStyle.None
            ToolBar.Location = New Point(0, 0)
            ControlPanel.Location = New Point(0, ToolBar.Height + 5)
            ToolBar.Dock = DockStyle.Top
            ControlPanel.Dock = DockStyle.Fill
            webView.Dock = DockStyle.None
            webView.Dock = DockStyle.Fill
            ToolBar.BringToFront()
            ControlPanel.BringToFront()
            SharedSession.Session.UserSettings.SetValue("SHOW_ATTACHMENTS", "false")
        Else
            AttachmentsBar.Visible = True
            ToolBar.Dock = DockStyle.None
            AttachmentsBar.Dock = DockStyle.None
            ControlPanel.Dock = DockStyle.None
            ToolBar.Location = New Drawing.Point(0, 0)
            AttachmentsBar.Location = New Drawing.Point(0, ToolBar.Height)
            ControlPanel.Location = New Drawing.Point(0, ToolBar.Height + AttachmentsBar.Height + 5)

            btnShowAttachments.CheckState = CheckState.Checked
            ToolBar.Dock = DockStyle.Top
            AttachmentsBar.Dock = DockStyle.Top
            ControlPanel.Dock = DockStyle.Fill
            webView.Dock = DockStyle.None
            webView.Dock = DockStyle.Fill
            ToolBar.BringToFront()
            AttachmentsBar.BringToFront()
            ControlPanel.BringToFront()
            SharedSession.Session.UserSettings.SetValue("SHOW_ATTACHMENTS", "true")
        End If
        ToolBar.ResumeLayout()
        AttachmentsBar.ResumeLayout()

    End Sub
    Private Sub btnShowAttachments_Click(sender As Object, e As EventArgs) Handles btnShowAttachments.Click

        ' Flips the bar based on its current visibility rather than on the button's check state.
        If AttachmentsBar.Visible Then
            showAttachments(False)

        Else
            showAttachments(True)
        End If

    End Sub

    Private Sub AttachmentsBar_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles AttachmentsBar.ItemClicked
        Dim TSButton = TryCast(e.ClickedItem, ToolStripButton)
        Dim Toolstrip = TryCast(sender, ToolStrip)
        ' The button Name holds the document Id written by AddAttachmentsToAttachmentsBar, so it
        ' parses back into the Guid of an entry in _Documents.
        Dim selectedDocId = New Guid(e.ClickedItem.Name)
        Dim selected = _Documents.Where(Function(Doc) Doc.Id = selectedDocId).FirstOrDefault
        ' Showable files go through DisplayFile without Force, so nothing is shown while auto-show
        ' is off. External types are downloaded and opened with Process.Start. Any other extension
        ' opens nothing, but the check marks are still updated.
        If IsShowableFileExtension(selected.FileExtension) Then
            DisplayFile(selected, False)
        ElseIf IsExternalFileExtension(selected.FileExtension) Then
            selected.EnsureDownload()
            Process.Start(selected.LocalReadonlyFilePath)
        End If


        If TSButton.Checked = 1 Then
            TSButton.Checked = False
        Else
            ' Unchecks every button on the strip before checking the clicked one, so only one
            ' button appears selected.
            For Each checkItem In Toolstrip.Items.OfType(Of ToolStripButton)()
                checkItem.CheckState = CheckState.Unchecked
            Next
            ' Check the currently selected menu item.
            TSButton.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' The comparison is case-insensitive; for example ".PDF" is lower-cased and returns True. The
    ''' Office group returns False just as any unknown extension does.
    ''' </summary>
    Private Function IsShowableFileExtension(fileExtension As String) As Boolean
        Select Case fileExtension.ToLower
            Case ".png", ".tiff", ".tif", ".jpg", ".jpeg", ".pdf", ".htm", ".html", ".gif", ".bmp", ".svg"
                Return True
            Case ".ppt", ".pptx", ".doc", ".docx", ".xls", ".xlsx", ".xml"
                Return False
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Lists the same extensions that DisplayFile sends to the external-open button.
    ''' </summary>
    Private Function IsExternalFileExtension(fileExtension As String) As Boolean
        Select Case fileExtension.ToLower
            Case ".ppt", ".pptx", ".doc", ".docx", ".xls", ".xlsx", ".xml"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Runs after each navigation, because loading a new page removes any earlier injected script.
    ''' The added script copies any non-empty selection to the clipboard on mouseup and shows a
    ''' "Text Copied" notice for 1200 ms. getSelectionText reads from a focused textarea or
    ''' text-like input through selectionStart and selectionEnd, and otherwise from
    ''' window.getSelection. The returned task is not awaited.
    ''' </summary>
    Private Sub webView_NavigationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs) Handles webView.NavigationCompleted
        Dim jsCode = "
var script = document.createElement('script')
script.text = `
  document.addEventListener('mouseup', function(event) {

  const selection = getSelectionText()
  const notif = document.createElement('div')
  notif.setAttribute('style', 'position: fixed; top: 10px; right: 10px; color: #fff; background: #333; padding: 10px; border-radius: 5px; border: 1px solid #333; z-index: 9999;')
  notif.textContent = 'Text Copied'

  try {
    if (selection.length > 0) {
      document.execCommand('copy');
      document.body.prepend(notif);

      setTimeout(function () {
        document.body.removeChild(notif)
      }, 1200)
    }
  } catch (err) {
  }
})

function getSelectionText() {
  var text = '';
  var activeEl = document.activeElement;
  var activeElTagName = activeEl ? activeEl.tagName.toLowerCase() : null;
  if (
    (activeElTagName == 'textarea') || (activeElTagName == 'input' &&
                                        /^(?:text|search|password|tel|url)$/i.test(activeEl.type)) &&
    (typeof activeEl.selectionStart == 'number')
  ) {
    text = activeEl.value.slice(activeEl.selectionStart, activeEl.selectionEnd);
  } else if (window.getSelection) {
    text = window.getSelection().toString();
  }
  return text;
}
`

document.body.appendChild(script)"
        webView.CoreWebView2.ExecuteScriptAsync(jsCode)
    End Sub
    Private Sub webView_KeyDown(sender As Object, e As KeyEventArgs) Handles webView.KeyDown
        ' Alt and Ctrl keystrokes move focus to the parent control and are marked handled, so the
        ' browser does not process them.
        If e.Alt Or e.Control Or e.KeyCode = Keys.ControlKey Or e.KeyCode = Keys.Menu Then
            webView.Parent.Focus()
            e.Handled = True
        End If
        ' F3 moves focus out of the browser first and is then sent again with SendKeys, so it
        ' arrives at the focused host control instead of the page.
        If e.KeyCode = Keys.F3 Then
            webView.Parent.Focus()
            e.Handled = True
            SendKeys.Send("{F3}")
        End If
    End Sub

    Private Sub SendKeysOn()
        Dim f As Form = FindForm()
        Dim menu As Control = f.Controls.Find("MainMenu", True).FirstOrDefault
        If menu IsNot Nothing Then menu.Focus()
    End Sub

    Private Sub webView_KeyPress(sender As Object, e As KeyPressEventArgs) Handles webView.KeyPress
    End Sub

    Private _webView2Controller As CoreWebView2Controller
    ''' <summary>
    ''' Becomes True only when the CoreWebView2InitializationCompleted event arrives. DisplayFile
    ''' checks it before navigating.
    ''' </summary>
    Private _webViewInitialized As Boolean = False
    Private Sub webView_CoreWebView2InitializationCompleted(sender As Object, e As CoreWebView2InitializationCompletedEventArgs) Handles webView.CoreWebView2InitializationCompleted
        _webViewInitialized = True
    End Sub

    ''' <summary>
    ''' Updates the page label and the navigation buttons; for example, page 2 of 5 shows "2/5".
    ''' </summary>
    Private Sub dv_CurrentPageChanged(sender As Object, e As EventArgs) Handles dv.CurrentPageChanged
        lblPageCount.Text = dv.CurrentPage.ToString & "/" & dv.PageCount.ToString()
        CheckNextPrevButtons()
    End Sub

    Private Sub dv_MouseUp(sender As Object, e As MouseEventArgs) Handles dv.MouseUp
    End Sub

    Private Sub dv_MouseDown(sender As Object, e As MouseEventArgs) Handles dv.MouseDown
    End Sub
    Private Sub dv_MouseClick(sender As Object, e As MouseEventArgs) Handles dv.MouseClick
    End Sub

    Private Sub dv_MouseEnter(sender As Object, e As EventArgs) Handles dv.MouseEnter
    End Sub

    Private Sub dv_MouseButtonUp(sender As Object, e As MouseEventArgs) Handles dv.MouseButtonUp
        Try
            ' A left release while OCR is checked clears txtocr, and txtocr_TextChanged then
            ' forwards an empty string to the session. A right release opens the context menu at
            ' the pointer position relative to dv.
            If e.Button = MouseButtons.Left And btnOCR.Checked Then


                txtocr.Text = ""
                _isZoomArea = False


            ElseIf e.Button = MouseButtons.Right Then
                _cms.Show(dv, e.Location)
            End If
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlDocument.dv_MouseUp():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passing Nothing uses the default WebView2 environment. When initialization completes, the
    ''' InitializationCompleted handler sets _webViewInitialized.
    ''' </summary>
    Private Async Function initializeWebView() As Task
        Await webView.EnsureCoreWebView2Async(Nothing)
    End Function



End Class
