Namespace Entities
''' <summary>
''' Sort column, direction and filter for one named list view. Direction starts ascending and the
''' strings start empty.
''' </summary>
Public Class Listsorter
    ''' <summary>
    ''' The view name is the only field that ties these settings to a list view. Nothing here checks
    ''' it for uniqueness or Nothing.
    ''' </summary>
    Private _viewName As String = String.Empty
    Private _ColumnName As String = String.Empty
    Private _Direction As ListSorterDirection = ListSorterDirection.Acending
    Private _Filter As String = String.Empty

    Public Property Viewname() As String
        Get
            Return _viewName
        End Get
        Set(ByVal value As String)
            _viewName = value
        End Set
    End Property
    Public Property ColumnName() As String
        Get
            Return _ColumnName
        End Get
        Set(ByVal value As String)
            _ColumnName = value
        End Set
    End Property
    ''' <summary>
    ''' Direction is only stored. Switching between ascending and descending is left to callers,
    ''' because this setter does no toggling.
    ''' </summary>
    Public Property Direction() As ListSorterDirection
        Get
            Return _Direction
        End Get
        Set(ByVal value As ListSorterDirection)
            _Direction = value
        End Set
    End Property
    ''' <summary>
    ''' The filter text is kept exactly as set, with no parsing or validation. An empty string is
    ''' stored like any other value.
    ''' </summary>
    Public Property Filter() As String
        Get
            Return _Filter
        End Get
        Set(ByVal value As String)
            _Filter = value
        End Set
    End Property
End Class
End Namespace
