Partial Public Class Invoices

#Region " -- Events -- "

    ''' <summary>
    ''' RaiseEvent on any of these events does nothing when no handler is attached, so subscribing
    ''' to each notification is optional.
    ''' </summary>
    Public Event OnTreeMenuChanged As OnTreeMenuChangedEventHandler

    Public Event onShowDocument As onShowDocumentEventHandler
    Public Event onHideDocument As onHideDocumentEventHandler
    Public Event onDisplayNoDocument As onDisplayNoDocumentEventHandler
    ''' <summary>
    ''' This event and onChangeRow are separate events, and a handler attached to one never receives
    ''' the other.
    ''' </summary>
    Public Event onRowChanged As onRowChangedEventHandler

    ''' <summary>
    ''' Occures when current row is changed, and displayed fields should be updated
    ''' </summary>
    Public Event onDisplayCurrentRowFields As onDisplayCurrentRowFieldsEventHandler
    Public Event onApplyTypedRowChanges As onApplyTypedRowChangesEventHandler
    ''' <summary>
    ''' The spelling is part of the public surface; handlers bind to it by name through Handles
    ''' clauses or AddHandler, so renaming it breaks them.
    ''' </summary>
    Public Event onDublicatesDetected As onDublicatesDetectedEventHandler
    Public Event onLogout As onLogoutEventHandler
    Public Event onFlowProfileChange As onFlowProfileChangeEventHandler
    Public Event onReloadBoardMenuTree As onReloadBoardMenuTreeEventHandler

    Public Event onOCRString As onOCRStringEventHandler
    Public Event onBeforeRowSaved As onBeforeRowSavedEventHandler
    Public Event onAfterRowSaved As onAfterRowSavedEventHandler
    Public Event onSendDocumentAsMail As onSendDocumentAsMailEventHandler
    Public Event onSaveDocumentAsFile As onSaveDocumentAsFileEventHandler
    Public Event onPrintDocument As onPrintDocumentEventHandler
    Public Event onAfterSave As onAfterSaveEventHandler
    Public Event onAfterSaveItemRow As onAfterSaveItemRowEventHandler

    ''' <summary>
    ''' Fired on current filename changed event
    ''' </summary>
    Public Event onCurrentFileChanged As onCurrentFileChangedEventHandler
    ''' <summary>
    ''' Fired when row changed
    ''' </summary>
    Public Event onChangeRow As onChangeRowEventHandler
    ''' <summary>
    ''' Fired on current creditor changed
    ''' </summary>
    Public Event onSetColumnValue As onSetColumnValueEventHandler

    ''' <summary>
    ''' Fires when OCR starts to recognize selection and creditor is detected as 
    ''' valid by ID (most probably it is a known creditor)
    ''' </summary>
    Public Event onSetCreditorIsValid As onSetCreditorIsValidEventHandler

#End Region

End Class
