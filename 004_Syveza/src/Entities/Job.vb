Imports Syveza.InvoiceHelper.Tasks

Namespace Entities

Public Class Job
    Private _Id As Guid = Guid.Empty
    Private _Name As String = String.Empty
    Private _Description As String = String.Empty
    Private _Active As Boolean = True
    Private _Tasklist As TaskList
    Private _RunDate As Date
    Private _RunStep As SchedulInterval
    Private _RunEvery As Integer
    Private _RunWeekends As Boolean
    Private _session As Session

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Overloads Sub Execute()
        If _Active = True Then
            _Tasklist.JobId = _Id
            For Each itm As TaskListItem In _Tasklist.Items
                Try
                    If itm.Enabled = True Then
                        Select Case itm.TaskType
                            Case TaskType.EmailReport
                                Dim tsk As New Tasks.EmailReport(_session)
                                Try
                                    tsk.Load(itm.TaskId)
                                    tsk.Execute()
                                Catch ex As Exception
                                    Throw New Exception("Could not execute task(" & tsk.Name & "):" & ex.Message, ex)
                                End Try

                        End Select
                    End If
                Catch ex As Exception
                    Throw New Exception("Scheduler error:" & ex.Message, ex)
                End Try
            Next
        End If

        Me.Save()
    End Sub

    Private Sub SetNextRun()
        Try
            Dim curDate As Date = _RunDate
            While DateDiff(DateInterval.Second, Now, curDate) < 30 Or SkipWeekend(curDate) = True
                Select Case _RunStep
                    Case SchedulInterval.Minute
                        curDate = curDate.AddMinutes(_RunEvery)
                    Case SchedulInterval.Hour
                        curDate = curDate.AddHours(_RunEvery)
                    Case SchedulInterval.Day
                        curDate = curDate.AddDays(_RunEvery)
                    Case SchedulInterval.Month
                        curDate = curDate.AddMonths(_RunEvery)
                    Case Else
                        curDate = Now.AddDays(1)
                End Select
            End While
            Me.Rundate = curDate
        Catch ex As Exception
            Throw New Exception("Job.SetNextRun(Id=" & _Id.ToString & " (" & _Name & ")):" & ex.Message, ex)
        End Try

    End Sub

    Private Function SkipWeekend(oDate As Date) As Boolean
        If _RunWeekends = True Then
            SkipWeekend = False
        ElseIf oDate.DayOfWeek = DayOfWeek.Saturday Then
            SkipWeekend = True
        ElseIf oDate.DayOfWeek = DayOfWeek.Sunday Then
            SkipWeekend = True
        End If
    End Function

    Property Rundate() As Date
        Get
            Return _RunDate
        End Get
        Set(ByVal value As Date)
            _RunDate = value
        End Set
    End Property
    Property RunStep() As SchedulInterval
        Get
            Return _RunStep
        End Get
        Set(ByVal value As SchedulInterval)
            _RunStep = value
        End Set
    End Property
    Property RunEvery() As Integer
        Get
            Return _RunEvery
        End Get
        Set(ByVal value As Integer)
            _RunEvery = value
        End Set
    End Property
    Property RunWeekends() As Boolean
        Get
            Return _RunWeekends
        End Get
        Set(ByVal value As Boolean)
            _RunWeekends = value
        End Set
    End Property

    Property TaskList() As TaskList
        Get
            Return _Tasklist
        End Get
        Set(ByVal value As TaskList)
            _Tasklist = value
        End Set
    End Property

    Private Sub LoadTasklist()
        If Not _Tasklist Is Nothing Then
            _Tasklist = Nothing
        End If
        _Tasklist = New TaskList(_session)
    End Sub

    Property Id() As Guid
        Get
            Return _Id
        End Get
        Set(ByVal value As Guid)
            _Id = value
            Me.LoadTasklist()
        End Set
    End Property
    Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
    Property Active() As Boolean
        Get
            Return _Active
        End Get
        Set(ByVal value As Boolean)
            _Active = value
        End Set
    End Property
    Overloads Sub Save()
        Me.SetNextRun()
        _session.Jobs.Save(Me)
    End Sub

End Class


End Namespace
