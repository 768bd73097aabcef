''' <summary>
''' Schedule state: identifier starting as Guid.Empty, interval kind, step interval starting at
''' zero, start date.
''' </summary>
Public Class Schedule
	Private _Id As Guid = System.Guid.Empty
	Private _IntervalType As SchedulInterval
	Private _StepInterval As Integer = 0
	Private _StartDate As Date
End Class
Public Class Schedules
	Public Sub der()

	End Sub
End Class
