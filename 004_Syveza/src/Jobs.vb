''' <summary>
''' Keeps a lazily loaded list of scheduled jobs and writes changes through the session's Invoices
''' stored-procedure calls. Items, Add, Remove and ExecuteScheduler each call Loadjobs first, so the
''' list is read from p_Jobs_Get once and then reused. ClearCache drops the list so that the next of
''' those calls reads the database again. ExecuteScheduler runs every job that is due, or every job
''' when forced, and reports a failing job without stopping the others.
''' </summary>
Public Class Jobs
    Private _Jobs As List(Of Entities.Job)
    Private _session As Session

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    ''' <summary>
    ''' Returns the cached list object itself, so a caller that changes it changes the cache without
    ''' any database write.
    ''' </summary>
    Public Function Items() As List(Of Entities.Job)
        Loadjobs()
        Return _Jobs
    End Function
    Public Sub Add(Job As Entities.Job)
        Loadjobs()
        ' Contains uses the Job's Equals. A new job is written with Save before it joins the
        ' cache.
        If Not _Jobs.Contains(Job) Then
            Save(Job)
            _Jobs.Add(Job)
        End If
    End Sub
    Public Sub Remove(Job As Entities.Job)
        Loadjobs()
        If _Jobs.Contains(Job) Then
            _Jobs.Remove(Job)
            Dim params(0) As SqlClient.SqlParameter
            params(0) = New SqlClient.SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = Job.Id
            _session.Invoices.ExecuteSp("p_jobs_Delete", params)
        End If
    End Sub
    Public Sub ExecuteScheduler(ByVal Force As Boolean)
        Loadjobs()
        For Each Job In _Jobs
            Try
                ' VB's Or evaluates both sides. A job is run when its Rundate is now or earlier,
                ' or when Force is True. For example, a Rundate of tomorrow runs only when forced.
                If (Job.Rundate <= Now Or Force) Then
                    Job.Execute()
                End If
            Catch ex As Exception
                ' Report the error and carry on with the next job
                _session.Exceptions.Report("Jobs.ExecuteScheduler(Job=" & Job.Name & "):" & ex.Message, ex)
            End Try
        Next
    End Sub
    ''' <summary>
    ''' With no argument, only jobs whose Rundate has passed are run.
    ''' </summary>
    Public Sub ExecuteScheduler()
        ExecuteScheduler(False)
    End Sub
    Public Sub Save(Job As Entities.Job)
        ' Params(7) declares eight slots, indices 0 to 7, one per procedure parameter.
        Dim Params(7) As SqlClient.SqlParameter

        Params(0) = New SqlClient.SqlParameter
        Params(0).DbType = DbType.Guid
        Params(0).ParameterName = "@Id"
        Params(0).Value = Job.Id

        Params(1) = New SqlClient.SqlParameter
        Params(1).DbType = DbType.String
        Params(1).ParameterName = "@Name"
        Params(1).Value = Job.Name
        Params(2) = New SqlClient.SqlParameter
        Params(2).DbType = DbType.String
        Params(2).ParameterName = "@Description"
        Params(2).Value = Job.Description

        Params(3) = New SqlClient.SqlParameter
        Params(3).DbType = DbType.Boolean
        Params(3).ParameterName = "@Active"
        Params(3).Value = Job.Active

        Params(4) = New SqlClient.SqlParameter
        Params(4).DbType = DbType.Date
        Params(4).ParameterName = "@RunDate"
        Params(4).Value = Job.Rundate

        Params(5) = New SqlClient.SqlParameter
        Params(5).DbType = DbType.Int16
        Params(5).ParameterName = "@RunEvery"
        Params(5).Value = Job.RunEvery

        Params(6) = New SqlClient.SqlParameter
        Params(6).DbType = DbType.Int16
        Params(6).ParameterName = "@RunStep"
        ' The RunStep enum is sent as its integer value. Loadjobs turns it back into
        ' SchedulInterval.
        Params(6).Value = CInt(Job.RunStep)

        Params(7) = New SqlClient.SqlParameter
        Params(7).DbType = DbType.Boolean
        Params(7).ParameterName = "@RunWeekends"
        Params(7).Value = Job.RunWeekends

        _session.Invoices.ExecuteSp("p_jobs_add", Params)
    End Sub
    Private Sub Loadjobs()
        ' A Nothing list is what triggers a load. The empty list is assigned before the query, so
        ' if the query returns Nothing the cache stays empty and is not queried again until
        ' ClearCache.
        If _Jobs Is Nothing Then
            _Jobs = New List(Of Entities.Job)
            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Jobs_Get", CType(Nothing, SqlClient.SqlParameter()))
            If ds Is Nothing Then
                Exit Sub
            End If
            For Each r As DataRow In ds.Tables(0).Rows
                Dim job As New Entities.Job(_session)
                job.Active = r("Active")
                job.Description = r("Description").ToString
                job.Id = r("Id")
                job.Name = r("Name").ToString
                job.RunEvery = r("Runevery")
                job.RunStep = CType(CType(r("RunStep"), Integer), SchedulInterval)
                job.RunWeekends = r("RunWeekends")
                job.Rundate = r("RunDate")
                _Jobs.Add(job)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Clearing first also empties any list a caller got earlier from Items. Setting the field to
    ''' Nothing makes the next call reload.
    ''' </summary>
    Public Sub ClearCache()
        If Not _Jobs Is Nothing Then
            _Jobs.Clear()
        End If
        _Jobs = Nothing
    End Sub

End Class
