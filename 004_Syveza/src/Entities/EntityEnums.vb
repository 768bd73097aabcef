' Defines small integer enums for upload event results, item mark colors, list column value types,
' sort direction and query targets; several members are second names that share a value with an
' earlier member.
Namespace Entities
Public Enum EventType As Integer
    NewFileOk = 0
    NewVersion = 1
    IsCheckedOut = 2
    ErrorOccured = 3
    FileSucessfulyUploaded = NewFileOk
    NewVersionOfFileCreated = NewVersion
    FileIsCheckedOutByOtherUser = IsCheckedOut
    EventError = ErrorOccured
End Enum

Public Enum ItemMarkColor As Integer
    Blank = 0
    Red = 1
    Yellow = 2
    Green = 3
End Enum

Public Enum ListColumnDataType As Integer
    ''' <summary>
    ''' Brackets let keywords such as Integer and Date be used as member names.
    ''' </summary>
    [Integer] = 0
    [Decimal] = 1
    [String] = 2
    GUID = 3
    [DATE] = 4
    [Boolean] = 5
    [Long] = 6
End Enum

Public Enum ListSorterDirection As Integer
    Acending = 0
    Decending = 1
End Enum

Public Enum QueryDestination As Integer
    Local = 0
    Server = 1
    ' Names other parts use: the customer database (008 templates, 019 creditors) and the server
    ' database (011 global users).
    AppData = Local
    SQLServer = Local
    DataSet = Server
End Enum
End Namespace
