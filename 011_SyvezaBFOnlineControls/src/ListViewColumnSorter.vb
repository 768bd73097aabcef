Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
''' <summary>
''' Sorts list-view items by the text of one sub-item column, ignoring case. Until Order is set
''' to Ascending or Descending, every pair compares as equal.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    ''' <summary>
    ''' Specifies the column to be sorted
    ''' </summary>
    Private ColumnToSort As Integer

    ''' <summary>
    ''' Specifies the order in which to sort (i.e. 'Ascending').
    ''' </summary>
    Private OrderOfSort As SortOrder

    ''' <summary>
    ''' Case insensitive comparer object
    ''' </summary>
    Private ObjectCompare As System.Collections.CaseInsensitiveComparer

    ''' <summary>
    ''' Class constructor.  Initializes various elements
    ''' </summary>
    Public Sub New()
        ' Initialize the column to '0'.
        ColumnToSort = 0

        ' Initialize the sort order to 'none'.
        OrderOfSort = SortOrder.None

        ' Initialize the CaseInsensitiveComparer object.
        ObjectCompare = New System.Collections.CaseInsensitiveComparer()
    End Sub

    ''' <summary>
    ''' This method is inherited from the IComparer interface.  It compares the two objects passed using a case insensitive comparison.
    ''' </summary>
    ''' <param name="x">First object to be compared</param>
    ''' <param name="y">Second object to be compared</param>
    ''' <returns>The result of the comparison.</returns>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim compareResult As Integer
        Try

            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem

            ' Cast the objects to be compared to ListViewItem objects
            listviewX = CType(x, ListViewItem)
            listviewY = CType(y, ListViewItem)

            ' Compare the two items
            Dim textX As String = If(ColumnToSort < listviewX.SubItems.Count, listviewX.SubItems(ColumnToSort).Text, String.Empty)
            Dim textY As String = If(ColumnToSort < listviewY.SubItems.Count, listviewY.SubItems(ColumnToSort).Text, String.Empty)
            compareResult = ObjectCompare.Compare(textX, textY)

            ' Calculate correct return value based on object comparison
            If (OrderOfSort = SortOrder.Ascending) Then

                ' Ascending sort is selected, return typical result of compare operation
                Return compareResult

            ElseIf (OrderOfSort = SortOrder.Descending) Then

                ' Descending sort is selected, return negative result of compare operation
                Return (-compareResult)

            Else

                ' Return '0' to indicate they are equal
                Return 0

            End If
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0').
    ''' </summary>
    Public Property SortColumn() As Integer
        Set(ByVal Value As Integer)
            ColumnToSort = Value
        End Set
        Get
            Return ColumnToSort
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
    ''' </summary>
    Public Property Order() As SortOrder
        Set(ByVal Value As SortOrder)
            OrderOfSort = Value
        End Set
        Get
            Return OrderOfSort
        End Get
    End Property


End Class
