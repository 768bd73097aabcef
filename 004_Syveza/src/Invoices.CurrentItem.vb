' Holds the invoice workspace state for one session: the current row, file, tree item, database
' and the user's item marks. All database work goes through ExecuteSp, which runs a stored
' procedure via Database, times it, and turns a failure into a reported error and a Nothing
' result. Setting CurrentRow saves the previous row, snapshots the new one into LoadedRow and
' raises onRowChanged. A save runs only while RowChanged is set and writes field differences
' against that snapshot as history. UI actions are passed on as events, and ClearCache saves
' pending work before it resets this state and the session caches.
Imports Syveza.Entities
Imports Syveza.BFOnline.Library.DTO.CustomList
Imports System.Data.SqlClient

Partial Public Class Invoices
	''' <summary>
	''' The public Fire and action subs let code outside this class raise its events, because a
	''' Visual Basic event can only be raised from inside the class that declares it.
	''' </summary>
	Public Sub FireOnReloadBoardMenuTree()
		RaiseEvent OnReloadBoardMenuTree()
	End Sub

	''' <summary>
	''' Stores the session. Every other member reaches the database, configuration, users and
	''' exception reporting through it.
	''' </summary>
	Public Sub New(ByRef ses As Session)
		_session = ses
	End Sub

	''' <summary>
	''' True only while SaveItemRow is running. The Finally block resets it even when the save
	''' fails.
	''' </summary>
	Public IsSavingData As Boolean = False
	Public Cache As New Dictionary(Of String, Object)
	Public CurrentView As String = String.Empty

	''' <summary>
	''' Both collections are emptied by ClearCache, so their contents last only until the next cache
	''' reset.
	''' </summary>
	Dim _EditFields As New Collection
	Dim _ProcParameters As New Collection
	''' <summary>
	''' Set to False by TreeMenuClick and back to True by ClearCache.
	''' </summary>
	Dim _SaveEnabled As Boolean = True
	Dim _RowChanged As Boolean = False

	Public Property CurrentCustomListProfile() As Profile
		Get
			Return _CurrentCustomListProfile
		End Get
		Set(ByVal value As Profile)
			_CurrentCustomListProfile = value
		End Set
	End Property

	Public ReadOnly Property Numberformat As String
		Get
			' Custom format with group separators and two decimals. For example, 1234.5 gives
			' "1,234.50" under a comma-grouping culture. The leading "0,0" forces at least two
			' integer digits, so 5 gives "05.00".
			Return "{0:0,0.00}"
		End Get
	End Property

	Public Sub FireonFlowProfileChange(ByVal ProfileId As Guid)
		RaiseEvent onFlowProfileChange(ProfileId)
	End Sub

	''' <summary>
	''' Gate for SaveItemRow: a row is written only while this is True, and a successful save clears
	''' it.
	''' </summary>
	Public Property RowChanged() As Boolean
		Get
			Return _RowChanged
		End Get
		Set(ByVal value As Boolean)
			_RowChanged = value
		End Set
	End Property

	Public Sub FireOnOCRString(ByVal Text As String)
		RaiseEvent onOCRString(Text)
	End Sub

	Public Sub FireonReloadCurrentList()
		RaiseEvent onReloadCurrentList()
	End Sub

	Public Sub FireonOpenMatchWindow()
		RaiseEvent onOpenMatchWindow()
	End Sub

	Public Sub FireOnCloseMatchWindow()
		RaiseEvent onCloseMatchWindow()
	End Sub

	Public Sub FireAttachmentAdded()
		RaiseEvent AttachmentAdded()
	End Sub

	Public Sub FireOpenSearchWindow(ByVal owner As System.Windows.Forms.IWin32Window)
		RaiseEvent OpenSearchWindow(owner)
	End Sub

	Public Sub FireExecuteSearch(ByVal searchQuery As String)
		RaiseEvent ExecuteSearch(searchQuery)
	End Sub

	Public Sub SaveRowNow()
		' Forces the flag so the current row is written even when no edit has set it.
		RowChanged = True
		_session.Invoices.SaveItemRow(CurrentRow)
	End Sub

	Public Function SaveRow(ByVal Row As DataRow) As Boolean
		' Assigning CurrentRow first saves any previous row, then snapshots Row as the loaded
		' state before the forced save below.
		CurrentRow = Row
		RowChanged = True
		Return _session.Invoices.SaveItemRow(Row)
	End Function

	''' <summary>
	''' Writes a changed item row through p_SaveItemRow: each parameter of that procedure is filled
	''' from the row column of the same name. Nothing is written unless RowChanged is set; the flag
	''' is cleared after a save. Listeners apply their typed values before the save and are told
	''' after it.
	''' </summary>
	Public Function SaveItemRow(ByVal Row As DataRow) As Boolean
		If Row Is Nothing OrElse Not RowChanged Then Return False
		Try
			IsSavingData = True
			' Listeners push their typed values into the row here, before the parameters are read
			' from it.
			RaiseEvent onApplyTypedRowChanges()
			RaiseEvent onBeforeRowSaved()
			Dim Params As New List(Of SqlParameter)
			For Each P As ProcParameter In GetProcParameters("p_SaveItemRow")
				' A procedure parameter with no matching column gets no SqlParameter at all. Extra
				' row columns are ignored.
				If Row.Table.Columns.Contains(P.ColumnName) Then
					Params.Add(New SqlParameter() With {.ParameterName = P.ParameterName, .DbType = P.DataType, .Value = Row(P.ColumnName)})
				End If
			Next
			ExecuteSp("p_SaveItemRow", Params.ToArray)
			' History is written before RowChanged is cleared, while LoadedRow still holds the
			' values from before the edit.
			AddFieldChangedHistory(Row)
			RowChanged = False
			RaiseEvent onAfterSave()
			RaiseEvent onAfterSaveItemRow()
			Return True
		Catch ex As Exception
			_session.Exceptions.Report("Invoices.SaveItemRow():" & ex.Message, ex)
			Return False
		Finally
			IsSavingData = False
		End Try
	End Function

	''' <summary>
	''' Records each invoice field of the current view whose saved value differs from the row as it
	''' was loaded (LoadedRow) as a FieldChanged history event, e.g. Invoice no.: "K-311" → "K-312".
	''' The saved row then counts as loaded, so a change is recorded once.
	''' </summary>
	Private Sub AddFieldChangedHistory(ByVal Row As DataRow)
		' Compares only against a snapshot of the same item: a missing snapshot, no tree item, no
		' Id column or a different Id skips history entirely.
		If _LoadedRow Is Nothing OrElse CurrentTreeItem Is Nothing OrElse Not Row.Table.Columns.Contains("Id") OrElse Not _LoadedRow("Id").Equals(Row("Id")) Then Return
		For Each Field As InvoiceField In GetInvoiceEditFields(CurrentTreeItem.ViewName)
			If Not Row.Table.Columns.Contains(Field.ColumnName) Then Continue For
			' An empty field left empty (no value, or an empty text) is no change.
			If Row(Field.ColumnName).Equals(_LoadedRow(Field.ColumnName)) OrElse (Row(Field.ColumnName).ToString = "" AndAlso _LoadedRow(Field.ColumnName).ToString = "") Then Continue For
			_session.Flow.AddHistoryEvent(CType(Row("Id"), Guid), HistoryEvent.FieldChanged, String.Format(Globalization.CultureInfo.CurrentCulture, "{0}: ""{1}"" → ""{2}"".",
				_session.Translate.GetColumnText(Field.ColumnTranslatorProfile, Field.ColumnName, Field.Label), _LoadedRow(Field.ColumnName), Row(Field.ColumnName)))
		Next
		' Re-snapshots the saved row, so a later save records only edits made after this one.
		LoadedRow = Row
	End Sub

	Public Property CurrentRow() As DataRow
		Get
			Return _CurrentRow
		End Get
		Set(ByVal value As DataRow)
			' Leaving a row saves it first. SaveItemRow writes nothing unless RowChanged is set,
			' so unedited rows cost no database call.
			If _CurrentRow IsNot Nothing Then _session.Invoices.SaveItemRow(_CurrentRow)
			_CurrentRow = value
			LoadedRow = value
			' The rebuild runs before onRowChanged, so listeners see state already built for the
			' new row.
			Rebuild()
			RaiseEvent onRowChanged()
		End Set
	End Property

	''' <summary>
	''' Raises onRowChanged again without changing the row, and so without the save and snapshot
	''' that the setter does.
	''' </summary>
	Public Sub RefreshCurrentRow()
		RaiseEvent onRowChanged()
	End Sub

	Public Property LoadedRow() As DataRow
		Get
			Return _LoadedRow
		End Get
		Set(ByVal value As DataRow)
			' Clone copies only the schema. The snapshot is a detached row in its own table, so
			' later edits to the source row never reach it.
			Dim table As DataTable = value.Table.Clone()
			_LoadedRow = table.NewRow()
			_LoadedRow.ItemArray = value.ItemArray
		End Set
	End Property

	''' <summary>
	''' Guid.Empty means no current row. Otherwise the row's id column is cast to Guid.
	''' </summary>
	Public ReadOnly Property CurrentRowId() As Guid
		Get
			If CurrentRow Is Nothing Then
				Return Guid.Empty
			Else
				Return CType(CurrentRow("id"), Guid)
			End If
		End Get
	End Property

	Public Property CurrentDatabase() As ServerDatabase
		Get
			Return _CurrentDatabase
		End Get
		Set(ByVal value As ServerDatabase)
			_CurrentDatabase = value
		End Set
	End Property

	Public Sub Logout()
		_session.EditColumnProperties.SaveToDisk()
		' While SuppressErrors is set, ExecuteSp skips reporting, so unlock or hide failures
		' during logout stay silent. It is reset after the onLogout handlers have run.
		_session.Exceptions.SuppressErrors = True
        _session.Invoices.UnLockAllItems()
        _session.Invoices.HideDocument()

		RaiseEvent onLogout()

		_session.Exceptions.SuppressErrors = False
	End Sub

	Private Sub ClearCache()
		' Pending edits are written before any state is dropped. The resets below would otherwise
		' discard them.
		OnEnsureEverythingIsSaved(True)

		_CurrentFile = Nothing
		_EditFields.Clear()

		_session.AccessControl.ClearCache()
		_session.Flow.ClearCache()
		_session.Creditors.ClearCache()
		_session.Configuration.ClearCache()

		_session.ListProfiles.ClearCache()
		_session.Translate.ClearCache()
		_session.Reports.ClearCache()

		_session.Jobs.ClearCache()
		_session.TreeMenuItems.ClearCache()
		_session.InvoiceFields.ClearCache()

		' The backing field is cleared directly, bypassing the CurrentRow setter, so no save,
		' snapshot or onRowChanged happens here.
		_CurrentRow = Nothing
		CurrentView = String.Empty
		CurrentServer = Nothing
		CurrentDatabase = Nothing
		_CurrentTreeItem = Nothing
		_CurrentFile = Nothing
		_EditFields.Clear()
		_ItemsUpdateableColumns = Nothing
		_ProcParameters.Clear()
		_ScanFolder = String.Empty
		_ExcelFolder = String.Empty
		_OIOColumnMappings = Nothing
		_SaveEnabled = True
		_ItemMarks.Clear()
		' Reloads the marks for the current user right after emptying them. The cache stays empty
		' if nobody is logged in.
		LoadItemMarks()

		_session.TreeItems.ClearCache()
		_session.Documents.ClearCache()
		_session.WebLinks.ClearCache()
		_session.Memos.ClearCache()
		_session.Messages.ClearCache()
		_session.TreeItemSecurities.ClearCache()
		_session.ProtocolItems.ClearCache()
		_session.DocumentLinks.ClearCache()
		_session.Users.ClearCache()
		_session.SpLists.ClearCache()
		_session.EditColumnsProfiles.ClearCache()
		_session.POP3Servers.ClearCache()
		_session.CompanyCache.ClearCache()
		_session.Notifications.ClearCache()
		_session.ListSorters.ClearCache()
		_session.Travel.ClearCache()

		_session.Flow.FlowGroup = String.Empty
		_session.AccessControl.ClearCache()

		_session.PlugIns.Clear()
	End Sub

	Private _Runtimemode As Enumerations.enumRuntimeMode = Enumerations.enumRuntimeMode.Normal
	Public Property RuntimeMode() As Enumerations.enumRuntimeMode
		Get
			Return _Runtimemode
		End Get
		Set(ByVal value As Enumerations.enumRuntimeMode)
			_Runtimemode = value
		End Set
	End Property

	''' <summary>
	''' Item id to mark value, cached for the current user only. Entries come from p_ItemMarks_Get
	''' and from SetItemMark.
	''' </summary>
	Private _ItemMarks As New Hashtable

	''' <summary>
	''' An item with no stored mark reads as Blank.
	''' </summary>
	Public Function GetItemMark(ByVal ItemId As Guid) As ItemMarkColor
        If Not _ItemMarks.ContainsKey(ItemId) Then
            Return ItemMarkColor.Blank
        Else
            Return _ItemMarks(ItemId)
        End If
	End Function

	''' <summary>
	''' Updates the cache first, then writes the mark for the current user to the database.
	''' </summary>
	Public Sub SetItemMark(ByVal ItemId As Guid, ByVal Mark As ItemMarkColor)
		If _ItemMarks.ContainsKey(ItemId) Then
			_ItemMarks(ItemId) = Mark
		Else
			_ItemMarks.Add(ItemId, Mark)
		End If

		SaveItemMark(ItemId, _session.Users.CurrentUser.Id, Mark)
	End Sub

	''' <summary>
	''' The mark arrives as an Integer and is sent as an Int16 parameter.
	''' </summary>
	Private Sub SaveItemMark(ByVal ItemId As Guid, ByVal UserId As Guid, ByVal Mark As Integer)
		Dim Parameters(2) As SqlParameter

		Parameters(0) = New SqlParameter()
		Parameters(0).DbType = DbType.Guid
		Parameters(0).ParameterName = "@ItemId"
		Parameters(0).Value = ItemId
		Parameters(1) = New SqlParameter()
		Parameters(1).DbType = DbType.Guid
		Parameters(1).ParameterName = "@UserId"
		Parameters(1).Value = UserId
		Parameters(2) = New SqlParameter()
		Parameters(2).DbType = DbType.Int16
		Parameters(2).ParameterName = "@Mark"
		Parameters(2).Value = Mark

		ExecuteSp("p_ItemMarks_Set", Parameters)
	End Sub

	''' <summary>
	''' With no user logged in, this returns before the existing marks are cleared.
	''' </summary>
	Public Sub LoadItemMarks()
		Try
			If _session.Users.CurrentUser Is Nothing Then Exit Sub

			Dim Parameters(0) As SqlParameter
			Parameters(0) = New SqlParameter()
			Parameters(0).DbType = DbType.Guid
			Parameters(0).ParameterName = "@UserId"
			Parameters(0).Value = _session.Users.CurrentUser.Id

			' Cleared before the fetch: if the procedure fails, ExecuteSp returns Nothing and the
			' cache stays empty rather than stale.
			_ItemMarks.Clear()
			Dim dataset As DataSet = _session.Invoices.ExecuteSp("p_ItemMarks_Get", Parameters)
			If dataset IsNot Nothing Then
				If dataset.Tables.Count = 0 Then Exit Sub
				For Each row As DataRow In dataset.Tables(0).Rows
					_ItemMarks.Add(CType(row("itemid"), Guid), CInt(row("Mark")))
				Next
			End If
		Catch ex As Exception
			_session.Exceptions.Report("Invoices.LoadItemMarks():" & ex.Message, ex)
		End Try
	End Sub

	Public ReadOnly Property CurrentTreeItem() As TreeMenuItem
		Get
			Return _CurrentTreeItem
		End Get
	End Property

    Dim _ExcelFolder As String = String.Empty
    Dim _ScanFolder As String = String.Empty

	Public Property ExcelFolder() As String
		Get
			Return _ExcelFolder
		End Get
		Set(ByVal value As String)
			_ExcelFolder = value
		End Set
	End Property

	Public Property ScanFolder() As String
		Get
			Return _ScanFolder
		End Get
		Set(ByVal value As String)
			_ScanFolder = value
		End Set
	End Property

	''' <summary>
	''' A configured BaseFolder is used only when it is a UNC path (starting with \\) that exists.
	''' Any other value, such as a local drive path, falls through to the per-user folder.
	''' </summary>
	Public ReadOnly Property CacheFolder As String
		Get
			Dim cf As String = _session.Configuration.GetKeyValue("BaseFolder")
			If cf.StartsWith("\\") Then
				If System.IO.Directory.Exists(cf) Then Return cf
			End If

			Dim folder As String = ""
			' With AlternativDataFolder "X", the path becomes
			' LocalApplicationData\BatchFlow4-X\CacheFolder. Otherwise it is
			' LocalApplicationData\BatchFlow4\CacheFolder.
			If SharedSession.Session.Documents.AlternativDataFolder.Length > 0 Then
				folder = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) + "\BatchFlow4-" + SharedSession.Session.Documents.AlternativDataFolder + "\CacheFolder"
			Else
				folder = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) + "\BatchFlow4\CacheFolder"
			End If
			' CreateDirectory does nothing if the folder exists, so every read returns a folder
			' that is present.
			System.IO.Directory.CreateDirectory(folder)
			Return folder
		End Get
	End Property

	Public Property CurrentFile() As Document
		Get
			Try
				' When no file is set, no path is logged and Nothing is returned.
				If _CurrentFile IsNot Nothing Then DebugMessage("Invoices.CurrentFile.Get", _CurrentFile.FilePath)
				Return _CurrentFile
			Catch ex As Exception
				_session.Exceptions.Report("Invoices.Currentfile.Get():" & ex.Message, ex)
				Return Nothing
			End Try

		End Get
		Set(value As Document)
			' Errors here are reported, not thrown. The field is assigned and onCurrentFileChanged
			' raised only if logging the path succeeded.
			Try
				DebugMessage("Invoices.CurrentFile.Set", value.FilePath)
				_CurrentFile = value
				RaiseEvent onCurrentFileChanged()
			Catch ex As Exception
				_session.Exceptions.Report("Invoices.CurrentFile.Set():" & ex.Message, ex)
			End Try
		End Set
	End Property

    ''' <summary>
    ''' Copies each QueryParameter's SqlParameter into an array. An empty list yields a zero-length
    ''' array. Unlike ExecuteSp, it reports failures regardless of SuppressErrors and returns
    ''' Nothing.
    ''' </summary>
    Public Function ExecuteServerSp(spName As String, Parms As List(Of QueryParameter)) As DataSet
        Try
            Dim Params(Parms.Count - 1) As SqlParameter

            Dim n = 0
            For Each p In Parms
                Params(n) = p.Parameter
                n += 1
            Next

            Dim db As New Database(_session)

            Return db.ExecuteSpServer(spName, Params)
        Catch ex As Exception
            _session.Exceptions.Report("ExecuteServerSp(spP=" & spName & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Converts the list and delegates to the array overload, so timing and error handling are the
    ''' same.
    ''' </summary>
    Public Function ExecuteSp(ByVal spName As String, ByVal Parms As List(Of QueryParameter)) As DataSet
        Dim Params(Parms.Count - 1) As SqlParameter

        Dim n = 0
        For Each p In Parms
            Params(n) = p.Parameter
            n += 1
        Next

        Return ExecuteSp(spName, Params)
    End Function


    ''' <summary>
    ''' Every call in this class reaches the database here. Callers must handle a Nothing result,
    ''' which is what any failure produces after reporting.
    ''' </summary>
    Public Function ExecuteSp(ByVal spName As String, ByVal ParamArray Parms() As SqlParameter) As DataSet
        Try
            DebugMessage("Invoices.ExecuteSp", spName)

            Dim st As Stopwatch = Stopwatch.StartNew()
            Dim cSql As New Database(_session)
            Dim rs As DataSet = cSql.ExecuteSp(spName, Parms)
            st.Stop()
            Debug.WriteLine(spName & ": (" & st.Elapsed.ToString & ")")
            Return rs
        Catch ex As Exception
            If Not _session.Exceptions.SuppressErrors Then _
				_session.Exceptions.Report("Syveza.Invoices.ExecuteSp(SpName = " & spName & "):" & ex.Message, ex)
            DebugMessage("ERROR:Invoices.ExecuteSp", ex.Message)
            Return Nothing
        End Try
    End Function

	''' <summary>
	''' A failed call or an empty result makes the indexing throw, which is caught and returned as
	''' Nothing. Callers get either the first row or Nothing.
	''' </summary>
	Public Function GetItemRow(ByVal Id As Guid) As DataRow
		Try
			Dim Params(0) As SqlParameter
			Params(0) = New SqlParameter()
			Params(0).DbType = DbType.Guid
			Params(0).ParameterName = "@Id"
			Params(0).Value = Id

			Return ExecuteSp("p_GetItemRowById", Params).Tables(0).Rows(0)
		Catch ex As Exception
			Return Nothing
		End Try
    End Function

    ''' <summary>
    ''' Releases every lock held under the current user's login. With no user logged in, it does
    ''' nothing.
    ''' </summary>
    Public Sub UnLockAllItems()
        Try
            If _session.Users.CurrentUser Is Nothing Then Exit Sub

            Dim Parms(0) As SqlParameter
            Parms(0) = New SqlParameter()
            Parms(0).DbType = DbType.String
            Parms(0).ParameterName = "@Username"
            Parms(0).Value = _session.Users.CurrentUser.UserLogin
            ExecuteSp("p_UnLockAllItems", Parms)
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.UnlockAllItems():" & ex.Message, ex)
        End Try
    End Sub

	''' <summary>
	''' Unlocks by item id alone, whoever holds the lock. ExecuteSp reports its own failures without
	''' throwing, so the event follows the call in either case.
	''' </summary>
	Public Sub UnlockItemForce(ByVal ItemId As Guid)
		Try

			Dim Parameters(0) As SqlParameter
			Parameters(0) = New SqlParameter()
			Parameters(0).DbType = DbType.Guid
			Parameters(0).ParameterName = "@ItemId"
			Parameters(0).Value = ItemId
			ExecuteSp("p_UnLockItemForce", Parameters)

			RaiseEvent onItemUnlockedByForce()
		Catch ex As Exception
			_session.Exceptions.Report("Invoices.UnlockItemForce():" & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' True only when the first row's Result column reads "1". On any exception, including a
	''' Nothing result, the error is reported and the function ends with the Boolean default, False.
	''' </summary>
	Public Function UnLockItem(ByVal ItemId As Guid) As Boolean
		Try
			Dim Parms(1) As SqlParameter
			Parms(0) = New SqlParameter()
			Parms(0).DbType = DbType.Guid
			Parms(0).ParameterName = "@ItemId"
			Parms(0).Value = ItemId
			Parms(1) = New SqlParameter()
			Parms(1).DbType = DbType.String
			Parms(1).ParameterName = "@UserName"
			Parms(1).Value = _session.Users.CurrentUser.UserLogin

			Dim res As DataSet = ExecuteSp("p_UnLockItem", Parms)
			If (res.Tables(0).Rows(0)("Result").ToString() = "1") Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			_session.Exceptions.Report("Could not Lock item:" & ItemId.ToString & ": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' If the query fails or returns no table, the returned ItemLock has only its defaults.
	''' LockedDate is left unset when the column is DBNull.
	''' </summary>
	Public Function LockedByWho(ByVal ItemId As Guid) As ItemLock
		Dim res As New ItemLock(_session)

		Dim Parms(0) As SqlParameter
		Parms(0) = New SqlParameter()
		Parms(0).DbType = DbType.Guid
		Parms(0).ParameterName = "@ItemId"
		Parms(0).Value = ItemId

		Dim result As DataSet = ExecuteSp("p_LockedByWho", Parms)
		If result IsNot Nothing Then
			If result.Tables.Count > 0 Then
				res.ItemId = ItemId
				res.LockedBy = result.Tables(0).Rows(0)("LockedBy").ToString
				If Not result.Tables(0).Rows(0)("LockedDate").Equals(DBNull.Value) Then
					res.LockedDate = CDate(result.Tables(0).Rows(0)("LockedDate"))
				End If
			End If
		End If

		Return res
	End Function

	Public Function LockItem(ByVal ItemId As Guid) As Boolean
		Try
			' Releases the user's other locks first, so a user holds at most one locked item at a
			' time.
			UnLockAllItems() ' Disallow more than one locked item pr. user
			Dim Parms(1) As SqlParameter
			Parms(0) = New SqlParameter()
			Parms(0).DbType = DbType.Guid
			Parms(0).ParameterName = "@ItemId"
			Parms(0).Value = ItemId
			Parms(1) = New SqlParameter()
			Parms(1).DbType = DbType.String
			Parms(1).ParameterName = "@UserName"
			Parms(1).Value = _session.Users.CurrentUser.UserLogin

			Dim res As DataSet = ExecuteSp("p_LockItem", Parms)
			' Success needs a table, a row and a Result of "1". An empty result counts as a failed
			' lock.
			If (res.Tables.Count > 0) AndAlso (res.Tables(0).Rows.Count > 0) AndAlso (res.Tables(0).Rows(0)("Result").ToString() = "1") Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			_session.Exceptions.Report("Could not Lock item:" & ItemId.ToString & ": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The raw SQL text is run through p_execute. Failures inside ExecuteSp are reported there and
	''' give Nothing, not an exception; only errors in this method are rethrown with the SQL in the
	''' message.
	''' </summary>
	Public Function ExecuteSQL(ByVal SQL As String) As DataSet
		Try
			Debug.WriteLine(SQL)

			Dim st As Stopwatch = Stopwatch.StartNew()

			Dim Parms(0) As SqlParameter
			Parms(0) = New SqlParameter()
			Parms(0).DbType = DbType.String
			Parms(0).ParameterName = "@SQL"
			Parms(0).Value = SQL

			Dim rs As DataSet = ExecuteSp("p_execute", Parms)
			st.Stop()
			Debug.WriteLine(SQL & ": (" & st.Elapsed.ToString & ")")
			Return rs
		Catch ex As Exception
			Throw New Exception("ExecuteSQL(" & SQL & "):" & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Resolves each root id through the TreeMenuItems cache. A failed query yields an empty list;
	''' Nothing is returned only when an exception occurs here.
	''' </summary>
	Public Function GetMenuItems() As List(Of TreeMenuItem)
		Try
			DebugMessage("Invoices.GetMenuItems", "ROOT")

			Dim MenuItems As New List(Of TreeMenuItem)
			Dim rs As DataSet = ExecuteSp("p_getRootMenues")
			If Not rs Is Nothing Then
				For Each r As DataRow In rs.Tables(0).Rows
					MenuItems.Add(_session.TreeMenuItems.Item(CType(r("Id"), Guid)))
				Next
			End If

			Return MenuItems
		Catch ex As Exception
			_session.Exceptions.Report("Invoices.GetMenuItems():" & ex.Message, ex)
			Return Nothing
		End Try
	End Function

	Public Sub TreeMenuClick(Item As TreeMenuItem)
		Try
			' Saving stays disabled after a menu switch until ClearCache or SaveEnabled = True
			' turns it back on.
			_SaveEnabled = False

			DebugMessage("EVENT - Invoices.TreeMenuClick", "")
            _session.EditColumnProperties.SaveToDisk()
            
            ' The tree item is set before OnTreeMenuChanged is raised, so handlers read the new
            ' CurrentTreeItem.
            _CurrentTreeItem = Item

            RaiseEvent OnTreeMenuChanged(Item)
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.TreeMenuClick(Item):" & ex.Message, ex)
        End Try
    End Sub

    Public Function GetListByQuery(ByVal Query As String) As DataSet
        Try
            ' The query text passes through ParseValues before it is logged and sent.
            Query = ParseValues(Query)
            DebugMessage("Invoices.GetListByQuery", Query)
            Dim Parms(0) As SqlParameter
            Parms(0) = New SqlParameter()
            Parms(0).DbType = DbType.String
            Parms(0).ParameterName = "@Query"
            Parms(0).Value = Query
            Dim rsInvoices As DataSet = ExecuteSp("p_GetListByQuery", Parms)
            Return rsInvoices
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetListByQuery(Name=" & Query & "):" & ex.Message, ex)
            ' Reports and then rethrows a new exception that carries only the message, not the
            ' original as inner exception.
            Throw New Exception("Syveza.Invoices.GetListByQuery():" & ex.Message)
        End Try
	End Function 'GetListByQuery

	Public Function GetListView(ByVal Name As String) As DataSet
		Try
			DebugMessage("Invoices.GetListView", Name)

			Dim Parms(0) As SqlParameter
			Parms(0) = New SqlParameter()
			Parms(0).DbType = DbType.String
			Parms(0).ParameterName = "@Name"
			Parms(0).Value = Name
			Dim rsInvoices As DataSet = ExecuteSp("p_GetListView", Parms)
			Return rsInvoices
		Catch ex As Exception
			_session.Exceptions.Report("Invoices.GetListView(Name=" & Name & "):" & ex.Message, ex)
			Throw New Exception("Syveza.Invoices.GetListView():" & ex.Message)
		End Try
	End Function 'GetListView

	Public Function GetListViewRowCount(ByVal Query As String) As Integer
		Try
			' Counting is opt-in: unless the treeitem_rowcount configuration value is "1", the
			' count is 0 without querying.
			If _session.Configuration.GetKeyValue("treeitem_rowcount") <> "1" Then Return 0

			DebugMessage("Invoices.GetListViewRowCount", Query)

			Dim Parms As New SqlParameter
			Parms.DbType = DbType.String
			Parms.ParameterName = "@SQL"
			Parms.Value = Query
			Dim rs As DataSet = ExecuteSp("p_Execute", {Parms})
			If rs Is Nothing OrElse rs.Tables.Count < 1 Then Return 0
			Dim t As DataTable = rs.Tables(0)
			If (t.Columns.Count < 1 OrElse t.Rows.Count < 1) Then Return 0
			' The first cell of the first table is the count, so a single-cell result of 42
			' returns 42. Any missing table, row or column, or any exception, returns 0.
			Return CInt(t.Rows(0)(0))
		Catch
			Return 0
		End Try
	End Function

	Public Sub ApproveDocument()
		RaiseEvent onApproveDocument()
	End Sub

	Public Sub ShowDocument(ByVal DocumentId As Guid)
		Try
			DebugMessage("EVENT - Invoices.ShowDocument", DocumentId.ToString)

            Try
                ' Broadcasts the switch through the notification hub only for a real document id
                ' while a hub exists. Hub errors are swallowed so the local onShowDocument event
                ' still fires.
                If (DocumentId <> Guid.Empty) AndAlso (SharedSession.Session.Notifications.Hub IsNot Nothing) Then
                    SharedSession.Session.Notifications.Hub.Invoke("SwitchDocument", "Change Document", SharedSession.Session.Invoices.CurrentDatabase.Serialnumber, SharedSession.Session.Users.CurrentUser.UserInfo.Id, DocumentId)
                End If
            Catch ex As Exception
            End Try

            RaiseEvent onShowDocument(DocumentId)
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.ShowDocument(DocumentId):" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Errors thrown by onPrintDocument handlers are reported here rather than propagated to the
    ''' caller.
    ''' </summary>
    Public Sub PrintDocument()
        Try
            DebugMessage("EVENT - Invoices.PrintDocument", "")
            RaiseEvent onPrintDocument()
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.PrintDocument():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Errors thrown by onSendDocumentAsMail handlers are reported, not propagated.
    ''' </summary>
    Public Sub EmailDocument()
        Try
            DebugMessage("EVENT - Invoices.EmailDocument", "")
            RaiseEvent onSendDocumentAsMail()
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.EmailDocument():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Errors thrown by onSaveDocumentAsFile handlers are reported, not propagated.
    ''' </summary>
    Public Sub SaveDocumentAsFile()
        Try
            DebugMessage("EVENT - Invoices.SaveDocumentAsFile", "")
            RaiseEvent onSaveDocumentAsFile()
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.SaveDocumentAsFile():" & ex.Message, ex)
        End Try
    End Sub
End Class
