' Defines the settings types for grid columns: a display-mode enum, an enum of column data kinds,
' and GridColumn, whose entries Customlist.GridColumns matches to grid columns by name to set
' header, display order, editability, error text and value type. GridColumnDataTypeToType turns
' the data kind into the .NET type used as the column's ValueType.
Option Strict Off
Option Explicit On 

Imports Syveza.BFOnline.Library

Public Enum DisplayMode
    Normal = 1
    ExtraScreen = 2
End Enum

''' <summary>
''' Типи полей відображення
''' </summary>
Public Enum GridColumnDataType
    [String] = 0
    [Integer] = 1
    [Date] = 2
    DateTime = 3
    Lookup = 4
    ComboList = 5
    [Boolean] = 6
    ''' <summary>
    ''' Default kind of a new GridColumn; GridColumnDataTypeToType maps it to String through Case
    ''' Else.
    ''' </summary>
    [NotSet] = 100
End Enum

Public Class GridColumn
    Private _Columnname As String = String.Empty


    Private _GrindColumnDataType As GridColumnDataType = GridColumnDataType.NotSet 'Встановлюємо неініційованим
    Private _GridColumnLabel As String = String.Empty
    ''' <summary>
    ''' Zero by default, so entries that never set it all ask for the first display position.
    ''' </summary>
    Private _DisplayIndex As Integer = 0
    Private _ReadOnly As Boolean = False

    Private _ErrorText As String = String.Empty

    Public Property ColumnName() As String
        Get
            Return _Columnname
        End Get
        Set(ByVal value As String)
            _Columnname = value
        End Set
    End Property

    Public Property GridColumnDataType() As GridColumnDataType
        Get
            Return _GrindColumnDataType
        End Get
        Set(ByVal value As GridColumnDataType)
            _GrindColumnDataType = value
        End Set
    End Property

    Public Property GridColumnLabel() As String
        Get
            Return _GridColumnLabel
        End Get
        Set(ByVal value As String)
            _GridColumnLabel = value
        End Set
    End Property

    Public Property DisplayIndex() As Integer
        Get
            Return _DisplayIndex
        End Get
        Set(ByVal value As Integer)
            _DisplayIndex = value
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ReadOnly = value
        End Set
    End Property

    Public ReadOnly Property GridColumnDataTypeToType() As Type
        Get
            ' Date and DateTime both map to System.DateTime, so the distinction is not carried
            ' into the grid's ValueType; Lookup and ComboList map to String like plain text.
            Select Case GridColumnDataType
                Case GridColumnDataType.ComboList
                    Return GetType(String)
                Case GridColumnDataType.Date
                    Return GetType(System.DateTime)
                Case GridColumnDataType.DateTime
                    Return GetType(System.DateTime)
                Case GridColumnDataType.Integer
                    Return GetType(Integer)
                Case GridColumnDataType.Lookup
                    Return GetType(String)
                Case GridColumnDataType.String
                    Return GetType(String)
                Case GridColumnDataType.Boolean
                    Return GetType(Boolean)
                ' Catches NotSet and any other unlisted value, e.g. a kind of 100 gives String.
                Case Else
                    Return GetType(String)
            End Select
        End Get
    End Property

    Public Property ErrorText() As String
        Get
            Return _ErrorText

        End Get
        Set(ByVal value As String)
            _ErrorText = value
        End Set
    End Property

End Class
