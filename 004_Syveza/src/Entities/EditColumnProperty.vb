' Holds display settings for one grid column tied to an object id: its name, width, visibility and
' display position.
Option Explicit On
Option Strict On
Option Infer Off

Namespace Entities
  Public Class EditColumnProperty
    Implements ICloneable

    Private _ObjectId As Guid
    Private _ColumnName As String = String.Empty
    Private _Width As Integer = 0
    Private _Visible As Boolean = True
    Private _DisplayIndex As Integer = 0

    Public Property DisplayIndex() As Integer
      Get
        Return _DisplayIndex
      End Get
      Set(ByVal Value As Integer)
        _DisplayIndex = Value
      End Set
    End Property

    Public Property ObjectID() As Guid
      Get
        Return _ObjectId
      End Get
      Set(ByVal Value As Guid)
        _ObjectId = Value
      End Set
    End Property

    Public Property ColumnName() As String
      Get
        Return _ColumnName
      End Get
      Set(ByVal Value As String)
        _ColumnName = Value
      End Set
    End Property

    Public Property Width() As Integer
      Get
        Return _Width
      End Get
      Set(ByVal Value As Integer)
        _Width = Value
      End Set
    End Property

    Public Property Visible() As Boolean
      Get
        Return _Visible
      End Get
      Set(ByVal Value As Boolean)
        _Visible = Value
      End Set
    End Property

    ''' <summary>
    ''' MemberwiseClone gives a fully independent copy here because every field is a value type or
    ''' an immutable String. Changing the clone's width, visibility or position leaves the original
    ''' unchanged.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
      Return Me.MemberwiseClone
    End Function
  End Class
End Namespace
