' Describes the outcome of one upload: the result type, the document involved and a size.
Namespace Entities
    Public Class UploadEvent
  Public Enum EventType
    Uploaded = 1
    ErrorOccured = 2
  End Enum

  Dim _Size As Integer = 0
  Dim _Document As Document
  ''' <summary>
  ''' Starts as ErrorOccured, so an event whose result is never set reports an error rather than a
  ''' successful upload.
  ''' </summary>
  Dim _EventType As EventType = EventType.ErrorOccured

  Public Property EventResult() As EventType
    Get
      EventResult = _EventType
    End Get
    Set(ByVal Value As EventType)
      _EventType = Value
    End Set
  End Property

  Public Property Document() As Document
    Get
      Document = _Document
    End Get
    Set(ByVal Value As Document)
      _Document = Value
    End Set
  End Property
  Public Property Size() As Integer
    Get
      Size = _Size
    End Get
    Set(ByVal Value As Integer)
      _Size = Value
    End Set
  End Property
End Class
End Namespace
