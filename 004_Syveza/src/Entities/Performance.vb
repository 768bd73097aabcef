' Accumulates timing statistics for FTP and SQL work and can append a text record of each run to a
' log file. Callers pass the work as a delegate to MeasureFTP or MeasureSQL, which check their
' arguments and hand off to the private Measure. Measure times the call and, in its Finally block,
' adds the duration to the matching Measurement total and writes a log entry. One lock object
' guards the totals, the log path and the open writer. As a result, measurements from several
' threads and changes to Log do not interleave.
Imports System.IO
Imports System.Text

Namespace Entities
Public Class Performance

#Region "Structures"
    ''' <summary>
    ''' An immutable tally of calls holding Count, the summed Duration and the longest single call
    ''' as Worst. A default instance is all zeros, and every other value comes from the + operator.
    ''' </summary>
    Public Structure Measurement
        Private Sub New(ByVal Count As Int64, ByVal Duration As TimeSpan, ByVal Worst As TimeSpan)
            Me.Count = Count
            Me.Duration = Duration
            Me.Worst = Worst
        End Sub


        Public ReadOnly Property Count As Int64


        Public ReadOnly Property Duration As TimeSpan


        Public ReadOnly Property Worst As TimeSpan


        Public ReadOnly Property Average As TimeSpan
            Get
                ' Uses integer tick division, with the count clamped to at least 1 so an empty
                ' tally averages to zero. For example, 3 calls totalling 900 ticks give an average
                ' of 300 ticks.
                Return New TimeSpan(Me.Duration.Ticks \ Math.Max(Me.Count, 1L))
            End Get
        End Property


        Public Shared Operator +(ByVal Measurement As Measurement, ByVal Duration As TimeSpan) As Measurement
            ' Adding one duration increments Count, sums Duration and keeps the larger of the new
            ' duration and Worst. For example, a tally of {2, 5s, 3s} plus 4s gives {3, 9s, 4s}.
            Return New Measurement(Measurement.Count + 1, Measurement.Duration + Duration, If(Duration > Measurement.Worst, Duration, Measurement.Worst))
        End Operator


    End Structure
#End Region


#Region "Data"
    ''' <summary>
    ''' Guards _FTP, _SQL, _Log, Stream and Writer. Stream and Writer are either both open or both
    ''' Nothing.
    ''' </summary>
    Private ReadOnly Lock As New Object
    Private Stream As FileStream
    Private Writer As StreamWriter
#End Region

#Region "Properties"

    Public ReadOnly Property FTP As Performance.Measurement
        Get
            SyncLock Me.Lock
                Return Me._FTP
            End SyncLock
        End Get
    End Property
    Private _FTP As Performance.Measurement

    Public Property Log As String
        Get
            SyncLock Me.Lock
                Return Me._Log
            End SyncLock
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                Throw New ArgumentNullException("Value", "1955b2012eef1443ae36d3b4ea0e0cae")
            End If

            ' Any open log is closed before switching. Setting Log to an empty string stops
            ' logging. Setting it to a path opens that file for appending, creating it if it is
            ' absent, while other processes may still read it.
            SyncLock Me.Lock
                If Me.Stream IsNot Nothing Then
                    Me.Writer.Dispose()
                    Me.Stream.Dispose()
                    Me.Writer = Nothing
                    Me.Stream = Nothing
                End If

                If Value.Length > 0 Then
                    Me.Stream = New FileStream(Value, FileMode.Append, FileAccess.Write, FileShare.Read)
                    Me.Writer = New StreamWriter(Me.Stream, Encoding.UTF8)
                    ' AutoFlush pushes each written line to the file at once.
                    Me.Writer.AutoFlush = True
                End If

                Me._Log = Value
            End SyncLock
        End Set
    End Property
    Private _Log As String = ""

    Public ReadOnly Property SQL As Performance.Measurement
        Get
            SyncLock Me.Lock
                Return Me._SQL
            End SyncLock
        End Get
    End Property
    Private _SQL As Performance.Measurement

#End Region

#Region "Functions"

    Private Function Measure(Of T)(ByVal Action As Func(Of T), ByVal Description As String, ByVal Type As Boolean) As T
        If Action Is Nothing Then
            Throw New ArgumentNullException("Action", "8a1c45ab92501b4fb09873d2c56ededb")
        End If

        If Description Is Nothing Then
            Throw New ArgumentNullException("Description", "3a802e8405026449a48b2b5264f75c0d")
        End If

        Dim Exception As Exception = Nothing
        Dim Stopwatch As New Stopwatch
        Stopwatch.Start()

        Try
            ' An exception is kept for the log entry and then rethrown unchanged, so failed calls
            ' are still counted and timed.
            Return Action.Invoke()

        Catch ex As Exception
            Exception = ex
            Throw

        Finally
            ' Runs whether the action returned or threw. The Log getter takes the same lock again,
            ' which SyncLock allows on the thread that already holds it. A non-empty Log means
            ' Writer is open.
            SyncLock Me.Lock
                Dim Duration As TimeSpan = Stopwatch.Elapsed

                ' Type True counts toward the FTP tally and False toward the SQL tally.
                If Type Then
                    Me._FTP += Duration
                Else
                    Me._SQL += Duration
                End If

                If Me.Log.Length > 0 Then
                    Me.Writer.WriteLine()
                    Me.Writer.WriteLine()
                    Me.Writer.WriteLine()
                    Me.Writer.WriteLine("--------")
                    Me.Writer.WriteLine()
                    Me.Writer.WriteLine(String.Format("Time: {0}", DateTimeOffset.Now.ToString()))
                    Me.Writer.WriteLine(String.Format("Type: {0}", If(Type, "FTP", "SQL")))
                    Me.Writer.WriteLine(String.Format("Duration: {0}", Duration.ToString()))
                    Me.Writer.WriteLine(String.Format("Result: {0}", If(Exception Is Nothing, "Succeed", "Failed")))
                    Me.Writer.WriteLine()
                    Me.Writer.WriteLine(Description)

                    If Exception IsNot Nothing Then
                        Me.Writer.WriteLine()
                        Me.Writer.WriteLine(Exception)
                    End If
                End If
            End SyncLock

            End Try
    End Function

    Public Sub MeasureFTP(ByVal Action As System.Action, ByVal Description As String)
        If Action Is Nothing Then
            Throw New ArgumentNullException("Action", "b7f2da414b52c145ae3ab79f140c6b3d")
        End If

        If Description Is Nothing Then
            Throw New ArgumentNullException("Description", "171ef9617cd6964dafa86f3b5927b766")
        End If

        ' The Action overload wraps the call in a function returning Nothing, so both kinds of
        ' call share the generic timing path.
        Me.MeasureFTP(Of Object)(Function()
                                     Action.Invoke()
                                     Return Nothing

                                 End Function, Description)


    End Sub

    Public Function MeasureFTP(Of T)(ByVal Action As Func(Of T), ByVal Description As String) As T
        If Action Is Nothing Then
            Throw New ArgumentNullException("Action", "e8b59c187a184f489e7eae1197d7a6a7")
        End If

        If Description Is Nothing Then
            Throw New ArgumentNullException("Description", "72200cf0a307474583b0528bdd476256")
        End If

        Return Me.Measure(Of T)(Action, Description, True)
    End Function

    Public Sub MeasureSQL(ByVal Action As System.Action, ByVal Description As String)
        If Action Is Nothing Then
            Throw New ArgumentNullException("Action", "fe2aef9223e9e044965392d7a9eff868")
        End If

        If Description Is Nothing Then
            Throw New ArgumentNullException("Description", "35c4931aa9eb794080618ad991bf9d25")
        End If

        Me.MeasureSQL(Of Object)(Function()
                                     Action.Invoke()
                                     Return Nothing
                                 End Function, Description)

        
    End Sub

    Public Function MeasureSQL(Of T)(ByVal Action As Func(Of T), ByVal Description As String) As T
        If Action Is Nothing Then
            Throw New ArgumentNullException("Action", "40e9caea2dade3489c226eb04304785d")
        End If

        If Description Is Nothing Then
            Throw New ArgumentNullException("Description", "8e371bad9e69084cb5a2432a64e2cebf")
        End If

        Return Me.Measure(Of T)(Action, Description, False)
    End Function

    ''' <summary>
    ''' Zeroes both tallies but leaves the log file open and Log unchanged.
    ''' </summary>
    Public Sub Reset()
        SyncLock Me.Lock
            Me._FTP = New Measurement()
            Me._SQL = New Measurement()
        End SyncLock
    End Sub

#End Region

End Class
End Namespace
