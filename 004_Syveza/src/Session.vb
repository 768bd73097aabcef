' Gathers the application's service and data-access objects into one Session that callers reach
' through its public fields. The constructor builds each object in turn and passes Me to most of
' them, so they can reach each other through the same Session. ReadOnly fields can be set only in
' that constructor. ItemRow, MinInvoiceDate, MissingInvoiceInfo and UseApiCalls stay writable by
' any caller afterwards. SharedSession holds a single process-wide Session, which is created when
' its shared field is first used.
Imports Syveza.BFOnline.Library
Imports Syveza.BFOnline.Library.DTO

Public Class Session
    Public ReadOnly Invoices As Invoices
    Public ReadOnly Configuration As Configuration
    Public ReadOnly Documents As Documents
    Public ReadOnly PlugIns As PlugIns
    Public ReadOnly Users As Users
    Public ReadOnly Creditors As Creditors
    Public ReadOnly Features As Features
    Public ReadOnly Exceptions As Exceptions
    Public ReadOnly Translate As Translate
    Public ReadOnly Accounting As Accounting
    Public ReadOnly AccessControl As AccessControl
    Public ReadOnly UserList As UserList
    Public ReadOnly ExchangeRate As Entities.ExchangeRate
    Public ReadOnly CompanyCache As CompanyCache
    Public ReadOnly Reports As Reports
    Public ReadOnly Flow As Flow
    Public ReadOnly AccountingSelective As AccountingSelective
    Public ReadOnly GlobalUsers As GlobalUsers
    Public ReadOnly Databases As Databases
    Public ReadOnly Jobs As Jobs
    Public ReadOnly Messages As Messages
    Public ReadOnly MessageHeaders As MessageHeaders
    Public ReadOnly SpLists As SpLists
    Public ReadOnly WebLinks As WebLinks
    Public ReadOnly ListProfiles As ListProfiles
    Public ReadOnly TreeMenuItems As TreeMenuItems
    Public ReadOnly InvoiceFields As InvoiceFields
    Public ReadOnly Travel As Travel
    Public ReadOnly ListSorters As ListSorters
    Public ReadOnly EditColumnProperties As EditColumnProperties
    Public ReadOnly Notifications As Notifications
    Public ReadOnly POP3Servers As POP3Servers
    Public ReadOnly EditColumnsProfiles As EditColumnsProfiles
    Public ReadOnly DocumentLinks As DocumentLinks
    Public ReadOnly ProtocolItems As ProtocolItems
    Public ReadOnly TreeItemSecurities As TreeItemSecurities
    Public ReadOnly Memos As Memos
    Public ReadOnly TreeItems As TreeItems
    Public ReadOnly Notes As Notes
    Public ReadOnly AppHelp As AppHelp
    Public ReadOnly Toolbars As Toolbars
    Public ReadOnly Crypto As Crypto
    ''' <summary>
    ''' Unlike most members, this field is not ReadOnly, so callers may replace the ItemRow after
    ''' construction.
    ''' </summary>
    Public ItemRow As Entities.ItemRow
    Public ReadOnly MessageBodies As MessageBodies
    Public ReadOnly AccountingTemplates As AccountingTemplates
    Public ReadOnly WindowControls As WindowControls
    Public ReadOnly Validation As Validation
    Public ReadOnly ExcelReports As ExcelReports
    ''' <summary>
    ''' Date.Today is read once, when the Session is built. The value stays at that day even if the
    ''' process keeps running past midnight, unless something assigns a new value.
    ''' </summary>
    Public MinInvoiceDate As Date = Date.Today
    Public ReadOnly Logging As Logger
    Public ReadOnly ApiClient As WebApiClientClass
    Public ReadOnly UserSettings As Entities.UserSettings
    Public ReadOnly FTPService As Libraries.FTPService
    ''' <summary>
    ''' Stays Nothing until some caller assigns it, so readers must handle the Nothing case.
    ''' </summary>
    Public MissingInvoiceInfo As MissingPaymentInfo = Nothing
    Public UseApiCalls As Boolean = False
    ''' <summary>
    ''' The auto-property initializer runs before the constructor body, so Performance already
    ''' exists when the components below receive Me.
    ''' </summary>
    Public ReadOnly Property Performance As New Entities.Performance

    ''' <summary>
    ''' Each component receives Me before the constructor has finished. Fields assigned further down
    ''' are still Nothing at that point, so a component constructor that reads another Session
    ''' member sees it only if that member was assigned earlier in this list. Reordering these lines
    ''' can change what those constructors see.
    ''' </summary>
    Public Sub New()
        Invoices = New Invoices(Me)
        Configuration = New Configuration(Me)
        Documents = New Documents(Me)
        PlugIns = New PlugIns(Me)
        Users = New Users(Me)
        Creditors = New Creditors(Me)
        Features = New Features(Me)
        Exceptions = New Exceptions(Me)
        Translate = New Translate(Me)
        Accounting = New Accounting(Me)
        AccessControl = New AccessControl(Me)
        UserList = New UserList(Me)
        ExchangeRate = New Entities.ExchangeRate(Me)
        CompanyCache = New CompanyCache(Me)
        Reports = New Reports(Me)
        Flow = New Flow(Me)
        AccountingSelective = New AccountingSelective(Me)
        GlobalUsers = New GlobalUsers(Me)
        Databases = New Databases(Me)
        Jobs = New Jobs(Me)
        Messages = New Messages(Me)
        MessageHeaders = New MessageHeaders(Me)
        SpLists = New SpLists(Me)
        WebLinks = New WebLinks(Me)
        ListProfiles = New ListProfiles(Me)
        TreeMenuItems = New TreeMenuItems(Me)
        InvoiceFields = New InvoiceFields(Me)
        Travel = New Travel(Me)
        ' ListSorters, AppHelp, Toolbars, Crypto, WindowControls and WebApiClientClass are built
        ' without a Session reference.
        ListSorters = New ListSorters()
        EditColumnProperties = New EditColumnProperties(Me)
        Notifications = New Notifications(Me)
        POP3Servers = New POP3Servers(Me)
        EditColumnsProfiles = New EditColumnsProfiles(Me)
        DocumentLinks = New DocumentLinks(Me)
        ProtocolItems = New ProtocolItems(Me)
        TreeItemSecurities = New TreeItemSecurities(Me)
        Memos = New Memos(Me)
        TreeItems = New TreeItems(Me)
        Notes = New Notes(Me)
        AppHelp = New AppHelp()
        Toolbars = New Toolbars()
        Crypto = New Crypto()
        ItemRow = New Entities.ItemRow(Me)
        MessageBodies = New MessageBodies(Me)
        AccountingTemplates = New AccountingTemplates(Me)
        WindowControls = New WindowControls()
        Validation = New Validation(Me)
        ExcelReports = New ExcelReports(Me)
        Logging = New Logger(Me)
        ApiClient = New WebApiClientClass()
        UserSettings = New Entities.UserSettings(Me)
        FTPService = New Libraries.FTPService(Me)
    End Sub
End Class

Public Class SharedSession
    ''' <summary>
    ''' The shared initializer runs when SharedSession is first accessed. If the Session constructor
    ''' throws there, .NET reports it as a TypeInitializationException on that access and on later
    ''' ones.
    ''' </summary>
    Public Shared Session As New Session()
End Class
