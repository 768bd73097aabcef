''' <summary>
''' Switches one content area between an invoicing control, web browser controls, controls created
''' from assemblies loaded at run time, a read-only view and an empty white panel, driven by tree
''' menu events from the shared session. Initialize subscribes MenuChanged and ClearCache to those
''' session events, and ClearCache drops both subscriptions again. MenuChanged picks what to show
''' from the item's menu type and remembers that type to decide whether everything must be hidden
''' first. Browsers and assembly controls are created once, kept in the fields and reused when the
''' same URL or assembly and class come back.
''' </summary>
Public Class ctrlMainContents
    Private _Browsers As New List(Of ctrlShowURL)
    Private _CustomAssemblyNames As New List(Of String)
    ''' <summary>
    ''' Keyed by "file|class"; holds the same controls that _CustomAssemblyNames lists by key.
    ''' </summary>
    Private _Assemblies As New Collection
    Private _LastMenuType As String = String.Empty
    Private _LastMenuItemLabel As String = String.Empty

    Public Sub FocusAccounting()
        cInvoicing.FocusAccounting()
    End Sub
    ''' <summary>
    ''' Each call adds another subscription to both events, so calling it twice without ClearCache
    ''' makes MenuChanged run twice per event.
    ''' </summary>
    Public Sub Initialize()
        AddHandler Syveza.SharedSession.Session.Invoices.OnTreeMenuChanged, AddressOf MenuChanged
        AddHandler Syveza.SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache

        cInvoicing.Dock = System.Windows.Forms.DockStyle.Fill
        cInvoicing.initialize()
    End Sub
    ''' <summary>
    ''' The invoicing control is selected before the target inside it gets focus.
    ''' </summary>
    Public Sub SetFocus(ctrl As enumFocusControl)
        cInvoicing.Select()
        cInvoicing.SetFocus(ctrl)
    End Sub
    ''' <summary>
    ''' After this the control ignores menu changes until Initialize runs again.
    ''' </summary>
    Private Sub ClearCache()
        RemoveHandler Syveza.SharedSession.Session.Invoices.OnTreeMenuChanged, AddressOf MenuChanged
        RemoveHandler Syveza.SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
    End Sub

    Public Sub ChangeCustomListProfile()
        cInvoicing.ChangeCustomListProfile()
    End Sub
    Private Sub DisplayNoDocument()
        HideAllControls()

        noDocPanel.Dock = System.Windows.Forms.DockStyle.Fill
        noDocPanel.Visible = True
    End Sub
    Private Sub MenuChanged(ByVal Item As Syveza.Entities.TreeMenuItem)
        ' _LastMenuType is stored upper-cased, so only a change of type hides everything. Within
        ' the same type, URL and ASSEMBLY hide only their own kind and FOLDER hides all.
        If Not _LastMenuType.Equals(Item.MenuType) Then
            HideAllControls()
        End If

        noDocPanel.Visible = False
        ControlPanel.BackColor = System.Drawing.Color.Transparent
        ControlPanel.BorderStyle = Windows.Forms.BorderStyle.None

        Select Case Item.MenuType.ToUpper
            Case "URL"
                ShowUrl(Item.Action)
            Case "ASSEMBLY"
                HideAllAssemblies()
                LoadCustomAssembly(Item.ActionOriginalCase)
            Case "VIEW_READONLY"            ' Read only view
                ReadonlyView.Initialize(Item.Action, False)
                ReadonlyView.Dock = System.Windows.Forms.DockStyle.Fill
                ReadonlyView.Visible = True
            Case "SP_READONLY"
                ReadonlyView.Initialize(Item.Action, True)
                ReadonlyView.Dock = System.Windows.Forms.DockStyle.Fill
                ReadonlyView.Visible = True
            Case "FOLDER"
                HideAllControls()
                WhitePanel.Dock = System.Windows.Forms.DockStyle.Fill
                WhitePanel.Visible = True
            ' Any type not listed, including an empty one, falls back to the invoicing control.
            Case Else
                cInvoicing.Dock = System.Windows.Forms.DockStyle.Fill
                cInvoicing.Visible = True
        End Select
        _LastMenuType = Item.MenuType.ToUpper
    End Sub
    Private Sub ShowUrl(ByVal URL As String)
        HideAllBrowsers()

        ' A browser is reused only when its LastUrl matches the requested URL exactly. Browsers
        ' are never removed, so each distinct URL keeps one browser.
        For Each u As ctrlShowURL In _Browsers
            If u.LastUrl = URL Then
                u.Visible = True
                u.Dock = Windows.Forms.DockStyle.Fill
                Exit Sub
            End If
        Next

        Dim b As New ctrlShowURL
        _Browsers.Add(b)
        ControlPanel.Controls.Add(b)
        b.Dock = Windows.Forms.DockStyle.Fill
        b.Visible = True
        b.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        b.NavigateTo(URL)
    End Sub
    Private Sub HideAllControls()
        HideAllBrowsers()
        HideAllAssemblies()
        cInvoicing.Visible = False
        ReadonlyView.Visible = False
        WhitePanel.Visible = False
    End Sub
    Private Sub HideAllAssemblies()
        For Each c As Control In _Assemblies
            c.Visible = False
        Next
    End Sub
    Private Sub HideAllBrowsers()
        For Each b As ctrlShowURL In _Browsers
            b.Visible = False
        Next
    End Sub
    Private Sub LoadCustomAssembly(ByVal Action As String)
        Try
            ' Load custom assembly
            Dim s() As String = Action.Split(CChar(","))
            Dim AssemblyFile As String = s(0)
            Dim ClassName As String = s(1)
            Dim AssemblyPath As String = Application.StartupPath & "\" & AssemblyFile
            Dim AsInstance As Boolean = False

            Dim LibraryAssembly As System.Reflection.Assembly = Nothing
            Dim Loaded As System.Windows.Forms.Control = Nothing

            ' The file must still exist even when the control is already cached.
            If System.IO.File.Exists(AssemblyPath) Then
                For Each as_ As String In _CustomAssemblyNames
                    If as_ = AssemblyFile & "|" & ClassName Then
                        AsInstance = True
                        Exit For
                    End If
                Next

                If Not AsInstance Then
                    LibraryAssembly = System.Reflection.Assembly.LoadFile(Application.StartupPath & "\" & AssemblyFile)
                    Loaded = LibraryAssembly.CreateInstance(ClassName)
                    Me.ControlPanel.Controls.Add(Loaded)

                    ' If CreateInstance found no such class, Loaded is Nothing and this throws
                    ' into the catch before the key is recorded, so a failed load is retried next
                    ' time.
                    Loaded.ToString()


                    _Assemblies.Add(Loaded, AssemblyFile & "|" & ClassName)
                    _CustomAssemblyNames.Add(AssemblyFile & "|" & ClassName)
                Else
                    Loaded = _Assemblies.Item(AssemblyFile & "|" & ClassName)
                End If

                ' Position is reset before docking so a reused control fills the panel again.
                Loaded.Top = 0
                Loaded.Left = 0
                Loaded.Dock = System.Windows.Forms.DockStyle.Fill
                Loaded.Visible = True

            Else
                MessageBox.Show("Could not load assembly from:" & vbNewLine & AssemblyPath)
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Could not load assembly." & vbNewLine & ex.Message, "Load assembly", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub OnClose()
        ' Passes closing on to the invoicing control only when it exists.
        If cInvoicing IsNot Nothing Then cInvoicing.OnClose()
    End Sub
End Class
