' Declares the delegate types nested in the partial Invoices class, which serve as signatures for
' event handlers. Most take no arguments, so raising one only signals that something happened,
' such as a save, a reload or a window opening or closing. The rest carry the data a handler
' needs, such as ids, column names and values, filter text or progress counts. Two of them pass
' their argument ByRef, so a handler can replace the value the caller then continues with.
Imports Syveza.BFOnline.Library
Imports Syveza.BFOnline.Interface
Imports Syveza.BFOnline.Library.BFO
Imports Syveza.BFOnline.Library.Helpers
Imports Syveza.Entities
Imports System.Drawing.Printing
Imports Syveza.Invoices.Helper

Partial Public Class Invoices
#Region "Events"
	Public Delegate Sub onForceReloadMenuTreeItemEventHandler()

	''' <summary>
	''' Passes the module name and function name along with the duration, so one handler can record
	''' timings from many call sites and tell them apart.
	''' </summary>
	Public Delegate Sub onAtomTimerElapsedEventHandler(ByVal Modulename As String, ByVal FunctionName As String, ByVal Duration As Double)

	Public Delegate Sub onTemplateUsedOnItemEventHandler()

	Public Delegate Sub onCurrentFileChangedEventHandler()

	Public Delegate Sub onOCRStringEventHandler(ByVal Text As String)

	Public Delegate Sub onDublicatesDetectedEventHandler(ByVal DublicateCount As Integer)

	Public Delegate Sub onApproveDocumentEventHandler()

	Public Delegate Sub onShowCustomListTemplateAddEventHandler()

	Public Delegate Sub onShowCustomListTemplateListEventHandler()

	Public Delegate Sub onApplyTypedRowChangesEventHandler()

	Public Delegate Sub onSendDocumentAsMailEventHandler()

	Public Delegate Sub onAfterRowSavedEventHandler()

	Public Delegate Sub onBeforeRowSavedEventHandler()

	Public Delegate Sub onOpenMatchWindowEventHandler()

	Public Delegate Sub onCloseMatchWindowEventHandler()

	Public Delegate Sub onFileWipedEventHandler(ByVal Filename As String)

	''' <summary>
	''' Both counts are Long, so progress fits for sizes above the Integer range; a handler can
	''' derive a fraction as Value / TotalSize, for example 512 of 2048 gives 0.25, and must handle
	''' a TotalSize of zero itself.
	''' </summary>
	Public Delegate Sub onWipeProgressEventHandler(ByVal TotalSize As Long, ByVal Value As Long)

	Public Delegate Sub onHideDocumentEventHandler()

	Public Delegate Sub onDisplayNoDocumentEventHandler()

	Public Delegate Sub onDirectoryWipedEventHandler(ByVal ErrorCount As Integer)


	Public Delegate Sub onLogoutEventHandler()

	Public Delegate Sub onSaveDocumentAsFileEventHandler()

	Public Delegate Sub onReloadCurrentListEventHandler()


	''' <summary>
	''' Both arguments are Guid, so swapping the item id and template id at a call site still
	''' compiles; the order is item first, then template.
	''' </summary>
	Public Delegate Sub OnDoTemplateExecuteEventHandler(ByVal ItemId As Guid, ByVal templateId As Guid)


	Public Delegate Sub onReloadTreeMenuRowCountsEventHandler()


	Public Delegate Sub onClearAllCacheEventHandler()
	Public Delegate Sub onRowChangedEventHandler()
	''' <summary>
	''' Carries the new accounting status together with the id of the item it applies to.
	''' </summary>
	Public Delegate Sub onAccountingChangedEventHandler(ByVal Status As ItemAccountingStatus, ByVal Item As Guid)

	Public Delegate Sub onPrintDocumentEventHandler()
	Public Delegate Sub OnTreeMenuChangedEventHandler(ByVal Item As TreeMenuItem)

	Public Delegate Sub onApplyFilterToListEventHandler(ByVal Filter As String)
	Public Delegate Sub onDebugMessageEventHandler(ByVal ModuleName As String, ByVal Message As String)
	Public Delegate Sub onItemUnlockedByForceEventHandler()
	Public Delegate Sub onChangeCustomListProfileEventHandler()
	''' <summary>
	''' A single Boolean selects the direction of the row change, with True matching the parameter
	''' name NextDocument.
	''' </summary>
	Public Delegate Sub onChangeRowEventHandler(ByVal NextDocument As Boolean)
	Public Delegate Sub onDisableSaveButtonEventHandler(ByVal Value As Boolean)
	Public Delegate Sub onReloadBoardMenuTreeEventHandler()
	Public Delegate Sub onSetColumnValueEventHandler(ByVal ColumnName As String, ByVal Value As Object)
	Public Delegate Sub onSetSearchColumnValueEventHandler(ByVal columnName As String, ByVal value As Object)
	Public Delegate Sub onDisplayCurrentRowFieldsEventHandler(ByVal View As String, ByVal Isreadonly As Boolean)
	Public Delegate Sub onHelpWindowClosedEventHandler()
	Public Delegate Sub ExecuteSearchEventHandler(ByVal searchQuery As String)
	Public Delegate Sub AttachmentAddedEventHandler()
	Public Delegate Sub onFlowProfileChangeEventHandler(ByVal ProfileId As Guid)
	''' <summary>
	''' ByRef lets a handler assign a different Profile object that the raiser sees after the call;
	''' with several handlers attached, each one receives whatever the previous handler left.
	''' </summary>
	Public Delegate Sub onCustomListProfileChangedEventHandler(ByRef profile As DTO.CustomList.Profile)
	Public Delegate Sub onSetCreditorIsValidEventHandler(ByVal ColumnName As String, ByVal Value As Boolean)
	Public Delegate Sub onColumnValueChangedEventHandler()
	''' <summary>
	''' Passes the owner window so a handler can show the search dialog over it.
	''' </summary>
	Public Delegate Sub OpenSearchWindowEventHandler(ByVal owner As System.Windows.Forms.IWin32Window)
	''' <summary>
	''' ByRef lets a handler change the document type id that the raiser continues with.
	''' </summary>
	Public Delegate Sub onDocumentTypeChangedEventHandler(ByRef id As Integer)
	Public Delegate Sub onShowDocumentEventHandler(ByVal DocumentId As Guid)
	Public Delegate Sub onRefreshDataListEventHandler(ByVal specificField As String)
	Public Delegate Sub onAfterSaveEventHandler()
	Public Delegate Sub onAfterSaveItemRowEventHandler()
#End Region
End Class
