''' <summary>
''' Declares the integer enums used across the program for admin log entries, board access, database
''' mode and kind, FTP settings, feature kinds, flow replies and states, history events, accounting
''' balance, schedule intervals, step flow profiles and task kinds. The values are fixed numbers, so
''' code that stores or compares them as integers depends on them staying as written. Several enums
''' give a second name to an existing value, and some leave gaps in their numbering.
''' </summary>
Public Enum AdminLogActionType As Integer
    User = 1
    Group = 2
    PaymentFlowUser = 3
    UserPermission = 4
    StepFlow = 5
    Edit = 6
    Delete = 7
End Enum

Public Enum AdminLogEventType As Integer
    Create = 1
    Read = 2
    Update = 3
    Delete = 4
    AccountChange = 5
    FlowChange = 6
End Enum

Public Enum BoardAccessProfile As Integer
    ALLOW = 0
    DENY = 1
End Enum

Public Enum DatabaseModeEnum As Integer
    Hosted = 0
    Local = 1
End Enum

Public Enum DatabaseType As Integer
    INVOICES = 0
    PROJECTS = 1
    BOARD = 2
    ''' <summary>The invoice database, on SQL Server.</summary>
    SQLServer = INVOICES
    ''' <summary>Kinds of database this program does not open as an invoice workspace.</summary>
    Archive = 3
    BatchFlow3 = 4
    SaldoSQLDatabase = 5
    UNKNOWN = 255
End Enum

Public Enum DeclineNoteDisplayMode As Integer
    DoNotDisplay = 0
    DisplayOptional = 1
    DisplayMandatory = 2
End Enum

Public Enum DisplayAccounting As Integer
    Show = 0
    hide = 1
End Enum

Public Enum DocumentAttribute As Integer
    Rotation = 0
End Enum

Public Enum FTPConnectionMethod As Integer
    Active = 0
    Passive = 1
End Enum

Public Enum FTPEngineType As Integer
    EnterpriseDT = 0
    MyComputerNetwork = 1
    ApiDownLoad = 2
End Enum

Public Enum FeatureType As Integer
    SYSTEM = 0
    USER = 1
    APPLICATION = 2
    [OBJECT] = 3
    HIDDEN = 4
End Enum

''' <summary>
''' Starts at 1, so a default Integer of 0 matches no reply.
''' </summary>
Public Enum FlowReply As Integer
    Accepted = 1
    Declined = 2
End Enum

Public Enum FlowStatus As Integer
    NotInFlow = 0
    InFlow = 1
    FlowCancelled = 2
    FlowDeclined = 3
    FlowAccepted = 4
    FlowWait = 5
    Deleted = 6
    Exported = 7
    Paid = 8
    Archived = 9
    ExportReady = 10
    ExportFailed = 11
    Minuba = 12
    Microbizz = 13
    PaymentApproved = 14
    PaymentPending = 15
    PaymentScheduled = 16
    InPaymentFlow = 17
    PaymentAwaitingCustomerPayment = 18
    ''' <summary>
    ''' No member has the value 19; PaymentAwaitingTransfer is 20.
    ''' </summary>
    PaymentAwaitingTransfer = 20
    PaymentTradeReverted = 21
    PaymentCompleted = 22
    ''' <summary>
    ''' NotSet is 100, apart from the 0 to 22 range the other states use.
    ''' </summary>
    NotSet = 100
End Enum

Public Enum FlowToUserMethod As Integer
    OnlyOneOwner = 0
    Add = 1
    RemoveMe = 2
End Enum

Public Enum HistoryEvent As Integer
    AssignedToUser = 1
    DocumentCreated = 2
    ERPExport = 3
    Accepted = 4
    Declined = 5
    FinalAccepted = 6
    DeclineReason = 7
    FlowCancelled = 8
    FlowStatet = 9
    ExportReady = 10
    System = 11
    DocumentPrintet = 12
    ExportFailed = 13
    Hasten = 14
    AccountingAdded = 15
    AccountingChanged = 16
    AccountingRemoved = 17
    FieldChanged = 18
    DocumentAttached = 19
    AnnexNumberImported = 20
    Deleted = 21
    DocumentRenamed = 22
    DocumentSendTo = 23
    UserOutOfOffice = 24
    DocumentDeleted = 25
    DocumentEmailed = 26
    DocumentSaved = 27
    NoteRemoved = 28
    PaymentFlowStarted = 29
    PaymentApproved = 30
    PaymentFinalApproved = 31
    PaymentDeclined = 32
    PaymentCompleted = 33
    PaymentStarted = 34
    DocumentMoved = 35
    AmountConverted = 36
    UserReplacedInFlow = 37
    UserRemoved = 38
    OCROptimized = 39
    ''' <summary>
    ''' These four names alias earlier events, so a stored value such as 19 reads back as either
    ''' DocumentAttached or DOCUMENT_ADDITIONALINFORMATION; Enum.ToString does not promise which.
    ''' </summary>
    DOCUMENT_ADDITIONALINFORMATION = DocumentAttached
    REMOVE_ADDITIONAL_INFORMATION = DocumentDeleted
    CHANGE_FILENAME = DocumentRenamed
    ItemDeleted = Deleted
End Enum

Public Enum ItemAccountingStatus As Integer
    None = 0
    TooMuch = 1
    Equals = 2
    TooLittle = 3
End Enum

''' <summary>
''' Starts at 1, so an unset value of 0 names no interval.
''' </summary>
Public Enum SchedulInterval As Integer
    Minute = 1
    Hour = 2
    Day = 3
    Month = 4
End Enum

Public Enum StepFlowProfileType As Integer
    StepFlow = 0
    ''' <summary>
    ''' Values 1 and 3 are unused, so a stored profile type of 1 or 3 matches no member.
    ''' </summary>
    AcceptByMaxLimitAndNextApprover = 2
    MultiFlow = 4
    PaymentFlow = 5
End Enum

Public Enum TaskType As Integer
    EmailReport = 0
End Enum
