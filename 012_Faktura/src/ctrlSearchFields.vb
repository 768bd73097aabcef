Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Text
Imports Syveza

Public Class ctrlSearchFields

    Private _LastProfile As String = "$NOT SET$"           ' Keep track of page changes

    Private _Controls As New Collection
    Private _ValuesChanged As Boolean = False
    Private _LastSelectedControl As ctrlSearchField = Nothing
    Private _FieldsHeight As Integer = 0
    Private _lastcontrol As Control = Nothing

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub DeInitFields()
        For Each o As Object In _Controls
            If TypeOf o Is ctrlField Then
                Dim c As ctrlField = CType(o, ctrlField)
                c.DeInitialize()
                c.Dispose()
            ElseIf (TypeOf o Is ctrlSearchField) Then
                Dim c As ctrlSearchField = CType(o, ctrlSearchField)
                c.DeInitialize()
                c.Dispose()
            End If
        Next
        _Controls.Clear()

        ctPanel.Visible = False
        ctPanel.Controls.Clear()
    End Sub

    Public Sub Initialize()
        Try
            ' Add event handlers
            AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
            ' AddHandler does not check for an existing subscription. Calling Initialize twice
            ' without ClearCache attaches each handler twice.
            AddHandler SharedSession.Session.Invoices.onSetSearchColumnValue, AddressOf SetColumnValue

            AddHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache

            _LastProfile = "$NOT SET$"              ' Reset profile name
            DeInitFields()                          ' Deinitialize controls (remove event handlers)
            SetCaptions()                           ' Set captions for current language

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.Initialize:" & ex.Message, ex)
        End Try
    End Sub

    Public ReadOnly Property FieldControls As Collection
        Get
            Return _Controls
        End Get
    End Property

    Public Property LastControl() As Control
        Get
            LastControl = _lastcontrol
        End Get
        Set(ByVal Value As Control)
            _lastcontrol = Value
        End Set
    End Property

    Public ReadOnly Property FieldControlsContainer As Windows.Forms.Panel
        Get
            FieldControlsContainer = ctPanel
        End Get
    End Property

    Public ReadOnly Property FieldsHeight As Integer
        Get
            FieldsHeight = _FieldsHeight
        End Get
    End Property

    Private Sub SetCaptions()      ' Set field captions language according to a current language setting
        Try
            BtnSortCols.Text = SharedSession.Session.Translate.GetText("ORDER_COLUMNS")

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.SetCaptions():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub ClearCache()
        Try
            ' Remove event handlers
            RemoveHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions
            RemoveHandler SharedSession.Session.Invoices.onSetSearchColumnValue, AddressOf SetColumnValue
            ' ClearCache removes its own handler, so after a clear-all event the control stops
            ' listening until Initialize runs again.
            RemoveHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache

            _LastProfile = "$NOT SET$"              ' Reset profile name
            DeInitFields()                          ' Deinitialize controls

            _ValuesChanged = False
            _LastSelectedControl = Nothing

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.ClearCache():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub SetColumnValue(ColumnName As String, Value As Object)
        Try
            ' Column names are matched case-insensitively, and every field with that name receives
            ' the value.
            For Each c As ctrlSearchField In _Controls
                If c.Field.ColumnName.ToLower = ColumnName.ToLower Then
                    c.SetValue(Value, False)
                End If
            Next

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.SetColumnValue():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub onValuedChanged()
        Try
            _ValuesChanged = True
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.onValuedChanged():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub onFieldEnter(ByVal sender As Object, e As EventArgs)
        Try
            _LastSelectedControl = CType(sender, ctrlSearchField)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.onFieldEnter():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub ShowTabOrder()
        Dim DetailMessage As New StringBuilder("")
        For Each c As Control In ctPanel.Controls
            Dim d = CType(c, ctrlSearchField)
            For Each cc As Control In d.Controls
                DetailMessage.AppendLine(" - " & cc.Name & ":" & cc.TabIndex)
            Next
            DetailMessage.AppendLine(d.Field.ColumnName & ":" & c.TabIndex)
        Next
        MessageBox.Show(DetailMessage.ToString)
    End Sub

    ''' <summary>
    ''' Shows fields in read only mode and as required for search.
    ''' </summary>
    Public Sub ShowFieldsAsSearch(ViewName As String)
        Try
            Dim LastCtrl As Control = Nothing

            DeInitFields()

            For Each r As Entities.InvoiceField In SharedSession.Session.Invoices.GetInvoiceEditFields(ViewName)
                ' Add controls on the fly
                Dim c As New ctrlField()
                _Controls.Add(c, r.ColumnName)
                c.SetField(r)

                ctPanel.Controls.Add(c)
                c.Height = c.ControlHeight
                c.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                c.Width = ctPanel.Width - 10
                c.BorderStyle = BorderStyle.None
                c.Visible = True

                If LastCtrl Is Nothing Then
                    c.Top = 10
                Else
                    c.Top = LastCtrl.Top + LastCtrl.Height + 2
                End If

                ' If field must be displayed in field lsit, make it behave consistently,
                ' otherwise make it hidden. The second is happening when as rule prescribes
                ' that field value must go into search clause but it doesn't need to be 
                ' displayed anywhere.
                If r.ShowInFieldList Then
                    LastCtrl = c
                Else
                    c.Visible = False
                End If
            Next

            SharedSession.Session.Exceptions.SuppressErrors = False

            ' The marker makes a later ShowFields rebuild its own ctrlSearchField controls
            ' instead of reusing these ctrlField entries.
            _LastProfile = "$NOT SET$"
            ' Unlike ShowFields, this needs at least one field with ShowInFieldList set. For
            ' example, Top 10 and Height 20 give 70.
            _FieldsHeight = LastCtrl.Top + LastCtrl.Height + 40
            ctPanel.Visible = True

        Catch ex As Exception
            MessageBox.Show("ctrlields.ShowFields(ViewName=" & SharedSession.Session.Invoices.CurrentTreeItem.ViewName & ", Profile=" & _LastProfile & ")",
                    "Vis felter", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Public Sub ShowFields()
        Try
            Dim LastCtrl As Control = Nothing

            ' The stored name starts as "$NOT SET$" after Initialize, ClearCache and
            ' ShowFieldsAsSearch, so the next call rebuilds unless a profile has exactly that
            ' name. Names are compared case-insensitively, so a change in case alone reuses the
            ' existing controls.
            If (_LastProfile.ToLower <> SharedSession.Session.Invoices.CurrentTreeItem.ViewProfileName.ToLower) Or _LastProfile = "" Then
                ' * Create controls only once according to the fields must be shown in field list
                ' * On next visits make the controls contain different values
                DeInitFields()

                For Each r As Entities.InvoiceField In SharedSession.Session.Invoices.GetInvoiceEditFields(SharedSession.Session.Invoices.CurrentTreeItem.ViewName)
                    Dim c As New ctrlSearchField()

                    ' IsReadonly and the docid type change below are set on the clone nr, not on
                    ' r.
                    Dim nr As Entities.InvoiceField = r.Clone()
                    nr.IsReadonly = False

                    If (nr.ColumnType = Enumerations.enumColumnType.TemplateOrder) Or (nr.ColumnType = Enumerations.enumColumnType.FileItem) Then
                    Else
                        AddHandler c.onValueChanged, AddressOf onValuedChanged
                        AddHandler c.onLeaveField, AddressOf onFieldLeave
                        AddHandler c.Enter, AddressOf onFieldEnter

                        ' Add controls on the fly                    
                        _Controls.Add(c, nr.ColumnName)

                        ' This runs after the TemplateOrder/FileItem check, so the new type has no
                        ' effect on that check.
                        If nr.ColumnName.ToLower = "docid" Then nr.ColumnType = Enumerations.enumColumnType.HiddenMemo
                        c.SetField(nr, True)

                        ctPanel.Controls.Add(c)
                        c.Height = c.ControlHeight
                        c.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                        ' With the Right anchor, this keeps a 10-pixel gap on the right as the
                        ' panel resizes.
                        c.Width = ctPanel.Width - 10
                        c.BorderStyle = BorderStyle.None
                        c.Visible = True

                        If LastCtrl Is Nothing Then
                            c.Top = 10
                        Else
                            ' Only visible fields advance LastCtrl. A hidden field gets a Top but
                            ' takes no space, so the next visible field sits in the same slot. For
                            ' example, Top 10 and Height 20 put the next field at Top 32.
                            c.Top = LastCtrl.Top + LastCtrl.Height + 2
                        End If

                        ' If field must be displayed in field lsit, make it behave consistently,
                        ' otherwise make it hidden. The second is happening when as rule prescribes
                        ' that field value must go into search clause but it doesn't need to be 
                        ' displayed anywhere.
                        If nr.ShowInFieldList Then
                            LastCtrl = c
                        Else
                            c.Visible = False
                        End If

                        ' Tracks the last control added, including hidden ones, unlike LastCtrl.
                        _lastcontrol = c
                    End If
                Next

                ' Set only after all controls exist, so a throw during the loop leaves the old
                ' name and the next call tries the rebuild again.
                _LastProfile = SharedSession.Session.Invoices.CurrentTreeItem.ViewProfileName
                ctPanel.Visible = True
                ' With no field that has ShowInFieldList, LastCtrl is Nothing and the height is 0.
                ' For example, a last visible field at Top 100 with Height 25 gives
                ' 100 + 25 + 40 = 165.
                If LastCtrl Is Nothing Then _FieldsHeight = 0 Else _FieldsHeight = LastCtrl.Top + LastCtrl.Height + 40

                ' Run plugins
                SharedSession.Session.PlugIns.RunPlugIns(Me)
            Else    ' Show fields with an already created controls
                ' Reuse branch. Each column is looked up in _Controls by the name it was keyed
                ' under in the build branch. Collection.Item throws for a key that was never
                ' added, so columns without a control are skipped.
                For Each r As Entities.InvoiceField In SharedSession.Session.Invoices.GetInvoiceEditFields(SharedSession.Session.Invoices.CurrentTreeItem.ViewName)
                    ' This branch skips TemplateOrder only when AllowTemplates is not "1". The
                    ' build branch skips TemplateOrder and FileItem every time, so those columns
                    ' have no control to look up here.
                    If (r.ColumnType = Enumerations.enumColumnType.TemplateOrder AndAlso
                        SharedSession.Session.Configuration.GetKeyValue("AllowTemplates") <> "1") OrElse
                        Not _Controls.Contains(r.ColumnName) Then
                    Else
                        ' As in the build branch, a clone nr gets IsReadonly cleared and the
                        ' docid type change.
                        r.Row = Nothing
                        Dim nr As Entities.InvoiceField = r.Clone()
                        nr.IsReadonly = False
                        If nr.ColumnName.ToLower = "docid" Then nr.ColumnType = Enumerations.enumColumnType.HiddenMemo
                        Dim c = CType(_Controls.Item(nr.ColumnName), ctrlSearchField)
                        c.SetField(nr, True)
                    End If
                Next
                ctPanel.Visible = True

                If ctPanel.Controls.Count > 0 Then
                    ctPanel.Controls(0).Select()
                End If
            End If

            ' Reset changes marker (user hasn't changed any data so far)
            _ValuesChanged = False
            ' Both change markers are cleared on either branch, so rebuilding or refilling the
            ' fields does not count as a user edit.
            SharedSession.Session.Invoices.RowChanged = False

        Catch ex As Exception
            MessageBox.Show("ctrlields.ShowFields(ViewName=" & SharedSession.Session.Invoices.CurrentTreeItem.ViewName &
                     ", Profile=" & _LastProfile & ")",
                    "Vis felter", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub onFieldLeave(field As Entities.InvoiceField)
        Try

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.onFieldLeave(): " & ex.Message, ex)
        End Try
    End Sub

    Private Sub onDisplayNoDocument()
        Try

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.onDisplayNoDocument():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub SaveValues()
    End Sub

    Private Sub OrderColumnsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BtnSortCols.Click
        Try
            Using F As New Syveza.BFOnline.Controls.frmEditFieldSort
                ' Before the first ShowFields, or after ClearCache or ShowFieldsAsSearch, this
                ' passes the "$NOT SET$" marker.
                F.Initialize(_LastProfile)
                F.ShowDialog(Me)
            End Using
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.OrderColumnsToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub CtxFields_Opening(sender As Object, e As CancelEventArgs) Handles CtxFields.Opening
        Try
            ' Opening the menu is cancelled when the ORDERCOLUMNS permission has Execute set to
            ' False.
            If CType(SharedSession.Session.AccessControl.Permissions.GetPermission("ORDERCOLUMNS"), Entities.AccessProfile).Execute = False Then e.Cancel = True
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.CtxFields_Opening():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub EditFieldsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Try
            SelectFirstControl()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.EditFieldsToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub SelectFirstControl()

    End Sub

    Private Sub EditCurrentToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Try
            SelectFirstControl()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlSearchFields.EditCurrentToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub ctPanel_Paint(sender As Object, e As PaintEventArgs) Handles ctPanel.Paint

    End Sub

    Private Sub ctrlSearchFields_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

    End Sub

    Public Function GetSearchString() As String     ' Collect search string from existing ctrlSearchField controls
        Dim SearchStrings As New List(Of String)
        Dim fullstring As String
        Dim tmp As String

        ' Fields that return an empty string add nothing to the condition.
        For Each sf As ctrlSearchField In _Controls
            tmp = sf.GetSearchString
            If tmp.Length > 0 Then SearchStrings.Add(tmp)
        Next

        ' Combine search strings
        fullstring = ""
        For Each s In SearchStrings
            ' For example, "a=1", "" and "b=2" give "a=1 and b=2". With no criteria the result is
            ' an empty string.
            If fullstring.Length > 0 Then fullstring = fullstring & " and " & s Else fullstring = s
        Next

        Return fullstring
    End Function

    Private Sub ctrlSearchFields_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub
End Class
