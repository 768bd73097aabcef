' Hosts an invoice list (cList), a document viewer (cDoc) and an accounting grid (Accounting_Main)
' in two split containers, and wires them to the shared session's Accounting and Invoices events.
' initialize must be called to subscribe those handlers, and ClearCache, raised through
' onClearAllCache, removes every one of them again. Accounting display requests are filtered by
' CallSign so only those addressed to this instance act, and amounts are read from the current
' invoice row. Splitter positions are restored once from user settings on the first resize after
' Load and saved each time a splitter moves afterwards.
Imports Syveza
Imports Syveza.BFOnline.Controls
Imports Syveza.BFOnline.Library
Imports SyveZa.BatchFlow.View.Accounting

Public Class ctrlInvoicing
  ''' <summary>
  ''' Identifies this instance: it is handed to cDoc.Initialize and compared in
  ''' Accounting_ToggleAccounting so requests carrying another Guid are ignored.
  ''' </summary>
  Private ReadOnly CallSign As Guid = Guid.NewGuid()

  ''' <summary>
  ''' Splitter distance saved before detaching the document; 0 means nothing is stored, and Expand
  ''' then leaves the splitter where it is.
  ''' </summary>
  Private LastDocumentHeight As Integer = 0
  Private Loaded As Boolean = False
  ''' <summary>
  ''' Stays False until the saved splitter positions are applied, so the SplitterMoved handlers
  ''' don't write back layout moves made before or during that restore.
  ''' </summary>
  Private Resized As Boolean = False

  Public Sub New()
    InitializeComponent()
  End Sub

  Public Sub SetFocus(ByVal ctrl As enumFocusControl)
    Select Case ctrl
      Case enumFocusControl.DocumentControl
        cList.SetFocus()
      Case enumFocusControl.ListControl
        FocusAccounting()
    End Select
  End Sub

    Private Sub Accounting_AmountChanged(ByVal Value As Double)
        Accounting_Main.Amount = Value
    End Sub

    Private Sub Accounting_ToggleAccounting(ByVal Visibility As Syveza.DisplayAccounting, ByVal Regarding As Guid, ByVal CallSign As Guid)
        If CallSign = Me.CallSign Then
            ' Item is reset to Empty before the new value is set, the same reset-then-set sequence
            ' Accounting_ReloadAccounting uses to reload the grid.
            Accounting_Main.Item = Guid.Empty
            If Regarding <> Guid.Empty Then
                Accounting_Main.Item = Regarding
                Dim fieldName As String = Accounting_Main.ValidateAmountField
                Accounting_Main.Amount = getValidateAmount(fieldName)
            Else
                Accounting_Main.Amount = 0
            End If
            ' Only DisplayAccounting.Hide collapses the accounting panel; any other value shows
            ' it.
            SplitAccounting.Panel2Collapsed = (Visibility = DisplayAccounting.Hide)
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when there is no current row or when reading or converting the field throws, for
    ''' example an unknown column name or a DBNull value.
    ''' </summary>
    Private Function getValidateAmount(ByVal fieldName As String) As Decimal
        Try
            If SharedSession.Session.Invoices.CurrentRow IsNot Nothing Then
                Return SharedSession.Session.Invoices.CurrentRow(fieldName)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Setting Item to Empty and back to the same Guid makes the grid load that item again.
    ''' </summary>
    Private Sub Accounting_ReloadAccounting()
        Dim Item As Guid = Accounting_Main.Item
        Accounting_Main.Item = Guid.Empty
        Accounting_Main.Item = Item
    End Sub

  Private Sub Accounting_Main_AccountingStatusChanged(ByVal Sender As Object, ByVal Argument As AccountingStatusChangedEventArgs)
    If Sender Is Nothing Then Throw New ArgumentNullException("Sender", "ffea6a0a3c7aed47a216bc5e5135de66")
    If Argument Is Nothing Then Throw New ArgumentNullException("Argument", "d4f7ac006cd79447bfb6e7d777c2135c")
    ' Updates the icon in cList for Argument.Item to Argument.Status.
    cList.SetAccountingIcon(Argument.Status, Argument.Item)
  End Sub

  ''' <summary>
  ''' The accounting lines (Accounting_Main) report their status through Invoices.onAccountingChanged.
  ''' </summary>
  Private Sub Invoices_onAccountingChanged(ByVal Status As ItemAccountingStatus, ByVal Item As Guid)
    ' Passing Accounting_Main as sender satisfies the null check in the handler.
    Accounting_Main_AccountingStatusChanged(Accounting_Main, New AccountingStatusChangedEventArgs(Item, Status))
  End Sub

  Private Sub ExternalDocClose() Handles ExternalDialog.FormClosing
    cDoc_onCollapse(Syveza.Enumerations.CollapseMode.Expand)
    cDoc.SetDocActive()
  End Sub

  Private Sub cDoc_onCollapse(ByVal Mode As Enumerations.CollapseMode) Handles cDoc.onCollapse
    Select Case Mode
      Case Enumerations.CollapseMode.Detatched
        ' Stores the current height, then pushes the splitter to 25 pixels from the bottom, e.g. a
        ' height of 600 gives 575, while the document shows in ExternalDialog.
        LastDocumentHeight = SplitContainer1.SplitterDistance
        SplitContainer1.SplitterDistance = (SplitContainer1.Height - 25)
        ExternalDialog.Initialize()
        ' The dialog is initialized and given the current row's document before it is shown.
        SharedSession.Session.Invoices.ShowDocument(SharedSession.Session.Invoices.CurrentRowId)
        ExternalDialog.Show()
      Case Enumerations.CollapseMode.Expand
        If LastDocumentHeight > 0 Then SplitContainer1.SplitterDistance = LastDocumentHeight
    End Select
  End Sub

  Public Sub OnClose()
    ' Closing the dialog raises FormClosing, so ExternalDocClose restores the stored splitter
    ' height and reactivates cDoc.
    If ExternalDialog IsNot Nothing Then ExternalDialog.Close()
  End Sub

  Private Sub ctrlInvoicing_Load(ByVal Sender As Object, ByVal Argument As EventArgs) Handles Me.Load
    Loaded = True
  End Sub

  Private Sub ctrlInvoicing_Resize(ByVal Sender As Object, ByVal Argument As EventArgs) Handles Me.Resize
    ' Runs only for the first Resize after Load.
    If Loaded AndAlso Not Resized Then
      ' A missing setting defaults to "0"; non-numeric or non-positive values keep the designer
      ' distance, and the empty Catch ignores distances the container rejects, such as ones larger
      ' than it.
      Dim ls As String = SharedSession.Session.UserSettings.GetSetting("INVOICE_ACCSPLIT", "0").Value
      Dim ss As Integer
      If Integer.TryParse(ls, ss) Then
        Try
          If ss > 0 Then SplitAccounting.SplitterDistance = ss
        Catch
        End Try
      End If
      ls = SharedSession.Session.UserSettings.GetSetting("INVOICE_DOCSPLIT", "0").Value
      If Integer.TryParse(ls, ss) Then
        Try
          If ss > 0 Then SplitContainer1.SplitterDistance = ss
        Catch
        End Try
      End If
      Resized = True
    End If
  End Sub

  Private Sub SplitAccounting_SplitterMoved(ByVal Sender As Object, ByVal Argument As SplitterEventArgs) Handles SplitAccounting.SplitterMoved
    ' Persists only after the restore in ctrlInvoicing_Resize has run.
    If Resized Then SharedSession.Session.UserSettings.SetValue("INVOICE_ACCSPLIT", SplitAccounting.SplitterDistance.ToString, False)
  End Sub
  Private Sub SplitContainer1_SplitterMoved(ByVal Sender As Object, ByVal Argument As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
    If Resized Then SharedSession.Session.UserSettings.SetValue("INVOICE_DOCSPLIT", SplitContainer1.SplitterDistance.ToString, False)
  End Sub

  Private Sub Invoices_EnsureEverythingIsSaved(ByVal Sender As Object, ByVal Argument As Syveza.EnsureEverythingIsSavedEventArgs)
    If Sender Is Nothing Then Throw New ArgumentNullException("Sender", "4295e7ad692e04468fe12aa73272f580")
    If Argument Is Nothing Then Throw New ArgumentNullException("Argument", "4789d313f2768c4f9e106fcc6b5326d7")
    Try
      ' A failed save or any exception denies the request, which lets an Invoices operation be
      ' blocked until the accounting lines are saved.
      If Not Accounting_Main.TrySave(Argument.Silent) Then Argument.Deny()
    Catch Ex As Exception
      SharedSession.Session.Exceptions.Report("3a09691a8e05914082b87040dfeb873e: " & Ex.Message, Ex)
      Argument.Deny()
    End Try
  End Sub

  Public Sub FocusAccounting()
    Accounting_Main.SelectFirstWritableCell(True)
  End Sub

  Public Sub ChangeCustomListProfile()
    Accounting_Main.ChangeViewProfile()
  End Sub

    ''' <summary>
    ''' Each call adds another subscription per event, and ClearCache removes one of each.
    ''' </summary>
    Public Sub initialize()
        ' ** initializing acounting control!!!
        AddHandler SharedSession.Session.Accounting.onAmountChanged, AddressOf Accounting_AmountChanged
        AddHandler SharedSession.Session.Accounting.onDisplayAccounting, AddressOf Accounting_ToggleAccounting
        AddHandler SharedSession.Session.Accounting.onReloadAccounting, AddressOf Accounting_ReloadAccounting

    ' ** initializing main invoice control!!!
    AddHandler SharedSession.Session.Invoices.EnsureEverythingIsSaved, AddressOf Invoices_EnsureEverythingIsSaved
    AddHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
    AddHandler SharedSession.Session.Invoices.onHideDocument, AddressOf HideExternalDocument
    AddHandler SharedSession.Session.Invoices.onCustomListProfileChanged, AddressOf Accounting_ListProfileChanged
    AddHandler SharedSession.Session.Invoices.onAccountingChanged, AddressOf Invoices_onAccountingChanged

    cList.Initialize()
    cDoc.Initialize(CallSign, False)

    ' Nothing is cast to String() to pick that overload of Initialize.
    Accounting_Main.Initialize(SharedSession.Session, CType(Nothing, String()))
  End Sub

  Private Sub Accounting_ListProfileChanged(ByRef profile As Syveza.BFOnline.Library.DTO.CustomList.Profile)
    Dim amountfield As String = profile.ValidateAmountField()
    ' Uses "belob" when the profile names no field; getValidateAmount yields 0 if the row lacks
    ' that column.
    If profile.ValidateAmountField.Length = 0 Then amountfield = "belob"
    Accounting_Main.Amount = getValidateAmount(amountfield)
  End Sub

  Private Sub HideExternalDocument()
    OnClose()
  End Sub

  ''' <summary>
  ''' Mirrors initialize, including its own onClearAllCache subscription, so this control gets no
  ''' further clears until initialize runs again.
  ''' </summary>
  Private Sub ClearCache()
    RemoveHandler SharedSession.Session.Accounting.onAmountChanged, AddressOf Accounting_AmountChanged
    RemoveHandler SharedSession.Session.Accounting.onDisplayAccounting, AddressOf Accounting_ToggleAccounting
    RemoveHandler SharedSession.Session.Accounting.onReloadAccounting, AddressOf Accounting_ReloadAccounting

    RemoveHandler SharedSession.Session.Invoices.EnsureEverythingIsSaved, AddressOf Invoices_EnsureEverythingIsSaved
    RemoveHandler SharedSession.Session.Invoices.onClearAllCache, AddressOf ClearCache
    RemoveHandler SharedSession.Session.Invoices.onHideDocument, AddressOf HideExternalDocument
    RemoveHandler SharedSession.Session.Invoices.onCustomListProfileChanged, AddressOf Accounting_ListProfileChanged
    RemoveHandler SharedSession.Session.Invoices.onAccountingChanged, AddressOf Invoices_onAccountingChanged

        Accounting_Main.HideCustomizationForm()
        ' Resetting keeps a later Expand from applying a height stored before the clear.
        LastDocumentHeight = 0
    End Sub

End Class
