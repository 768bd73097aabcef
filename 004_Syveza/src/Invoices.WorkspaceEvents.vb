' Declares the events the Invoices class uses to notify listeners about searches, column and
' document changes, cache and list refreshes, file wiping, match and help windows, templates,
' attachments, timers and accounting status. It also exposes three Fire methods that raise events
' on request, because Visual Basic lets only the declaring class raise its own events.
Imports Syveza.BatchFlow4.Logging
Imports System.Drawing.Printing


Partial Public Class Invoices

#Region "Events"
    Public Event onSetSearchColumnValue As onSetSearchColumnValueEventHandler
    Public Event onColumnValueChanged As onColumnValueChangedEventHandler
    Public Event onItemUnlockedByForce As onItemUnlockedByForceEventHandler
    Public Event onDocumentTypeChanged As onDocumentTypeChangedEventHandler
    Public Event onForceReloadMenuTreeItem As onForceReloadMenuTreeItemEventHandler
    Public Event onDisableSaveButton As onDisableSaveButtonEventHandler
    Public Event onApplyFilterToList As onApplyFilterToListEventHandler
    Public Event onReloadTreeMenuRowCounts As onReloadTreeMenuRowCountsEventHandler
    Public Event onClearAllCache As onClearAllCacheEventHandler

    Public Event onFileWiped As onFileWipedEventHandler
    Public Event onDirectoryWiped As onDirectoryWipedEventHandler
    Public Event onWipeProgress As onWipeProgressEventHandler
    Public Event onHelpWindowClosed As onHelpWindowClosedEventHandler

    Public Event onReloadCurrentList As onReloadCurrentListEventHandler
    Public Event onOpenMatchWindow As onOpenMatchWindowEventHandler
    Public Event onCloseMatchWindow As onCloseMatchWindowEventHandler

    Public Event onTemplateUsedOnItem As onTemplateUsedOnItemEventHandler

    Public Event AttachmentAdded As AttachmentAddedEventHandler

    Public Event ExecuteSearch As ExecuteSearchEventHandler
    Public Event OpenSearchWindow As OpenSearchWindowEventHandler

    Public Event onDebugMessage As onDebugMessageEventHandler

    Public Event onAtomTimerElapsed As onAtomTimerElapsedEventHandler
    Public Event onAccountingChanged As onAccountingChangedEventHandler

    ''' <summary>
    ''' Passes specificField unchanged to every onRefreshDataList handler, which run synchronously,
    ''' so this returns only after all of them finish.
    ''' </summary>
    Public Sub FireRefreshDataList(specificField As String)
        RaiseEvent onRefreshDataList(specificField)
    End Sub

    ''' <summary>
    ''' Forwards Status and Item in that order to onAccountingChanged handlers; with no subscribers
    ''' the call does nothing.
    ''' </summary>
    Public Sub FireOnAccountingStatusChanged(Status As ItemAccountingStatus, Item As Guid)
        RaiseEvent onAccountingChanged(Status, Item)
    End Sub

    Public Sub FireOnDoTemplateExecute(ItemId As Guid, templateId As Guid)
        RaiseEvent OnDoTemplateExecute(ItemId, templateId)
    End Sub

#End Region

End Class
