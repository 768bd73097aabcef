' Holds a cached DataSet under a key and display name and reports how long ago the data was set.
' Assigning ds resets Created, so Age restarts at each refresh. Data assigned 90 seconds ago gives
' an Age of 90.
Namespace Entities
Public Class ListViewCacheItem
    Private _Created As Date = Now
    Private _ds As DataSet
    Private _Key As String = String.Empty
    Private _Displayname As String = String.Empty

    Public Property Displayname() As String
        Get
            Return _Displayname
        End Get
        Set(ByVal value As String)
            _Displayname = value
        End Set
    End Property
    ReadOnly Property Age() As Long
        Get
            Return DateDiff(DateInterval.Second, _Created, Now)
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return _Displayname
    End Function
    ReadOnly Property Created() As Date
        Get
            Return _Created
        End Get
    End Property
    Public Property ds() As DataSet
        Get
            Return _ds
        End Get
        Set(ByVal value As DataSet)
            _Created = Now
            _ds = value
        End Set
    End Property
    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property
    ''' <summary>
    ''' Empties and disposes the DataSet but keeps the reference, so ds still returns the disposed
    ''' object afterwards.
    ''' </summary>
    Public Sub Clear()
        If ds Is Nothing Then
            Exit Sub
        End If
        ds.Clear()
        ds.Dispose()
    End Sub
End Class
End Namespace
