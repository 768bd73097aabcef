' Times a span of code between Start and Stop with Stopwatch ticks, but only outside the Debug
' runtime mode of the session's invoices; in Debug the constructor reads no frequency and Start,
' Stop, Duration and Frequency all return zero. Start and Stop each record a raw tick count, and
' Duration turns their difference into seconds using the frequency read once at construction.
Namespace Entities
  Public Class AtomTimer

    ' The performance counter through Stopwatch, which reads it on Windows and has it elsewhere too.
    Private Shared Function QueryPerformanceCounter(ByRef lpPerformanceCount As Long) As Boolean
      lpPerformanceCount = Stopwatch.GetTimestamp()
      Return True
    End Function

    Private Shared Function QueryPerformanceFrequency(ByRef lpFrequency As Long) As Boolean
      lpFrequency = Stopwatch.Frequency
      ' Returns False when Stopwatch has no high-resolution timer, which makes the constructor
      ' throw.
      Return Stopwatch.IsHighResolution
    End Function

    Private _session As Session

    Public Sub New(ByRef ses As Session)
      _session = ses
      If _session.Invoices.RuntimeMode = Enumerations.enumRuntimeMode.Debug Then
        Exit Sub
      End If

      startTime = 0
      stopTime = 0
      freq = 0

      If (QueryPerformanceFrequency(freq) = False) Then
        ' high-performance counter not supported 
        Throw New ComponentModel.Win32Exception()
      End If
    End Sub

    Private startTime As Long
    Private stopTime As Long
    Private freq As Long

    Public Function Start() As Long
      If _session.Invoices.RuntimeMode = Enumerations.enumRuntimeMode.Debug Then Return 0

      QueryPerformanceCounter(startTime)
      Return startTime
    End Function

    Public Function [Stop]() As Long
      If _session.Invoices.RuntimeMode = Enumerations.enumRuntimeMode.Debug Then Return 0

      QueryPerformanceCounter(stopTime)
      Return stopTime
    End Function

    Public ReadOnly Property Duration As Double
      Get
        If _session.Invoices.RuntimeMode = Enumerations.enumRuntimeMode.Debug Then Return 0

        ' Ticks divided by ticks per second gives seconds: 5,000,000 ticks at a frequency of
        ' 10,000,000 gives 0.5.
        Return CDbl(stopTime - startTime) / CDbl(freq)
      End Get
    End Property

    Public ReadOnly Property Frequency As Long
      Get
        If _session.Invoices.RuntimeMode = Enumerations.enumRuntimeMode.Debug Then Return 0

        QueryPerformanceFrequency(freq)
        Return freq
      End Get
    End Property
  End Class

End Namespace
