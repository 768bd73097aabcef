' A list control shows the jobs in the shared session's job collection and lets the user add,
' edit, delete and run them. ShowJobs rebuilds the list from that collection and tags each item
' with its job object. A selection change copies the tagged job into _SelectedJob and enables Edit
' and Delete, and those actions then work on that field. Every path that changes the collection
' reloads the list, which clears the selection again. Initialize has to be called to fill the list
' the first time.
Imports Syveza.Invoices

Public Class ctrlJobs
#Region "Private variables"
    ''' <summary>
    ''' Holds the job that Edit and Delete act on; Nothing means no selection, and the Edit and
    ''' Delete buttons are disabled whenever it is cleared.
    ''' </summary>
    Private _SelectedJob As Syveza.Entities.Job
#End Region

    Public Sub Initialize()
        ShowJobs()
    End Sub

    Private Sub ShowJobs()
        ' Clearing the items removes the old selection, so the field and the buttons are reset to
        ' match.
        _SelectedJob = Nothing
        btnEdit.Enabled = False
        btnDelete.Enabled = False

        lw.Items.Clear()
        For Each itmJob As Syveza.Entities.Job In SharedSession.Session.Jobs.Items()
            Dim li As ListViewItem = lw.Items.Add(itmJob.Name)
            li.Tag = itmJob

            ' Image index 1 marks an active job and index 0 an inactive one.
            If itmJob.Active = True Then
                li.ImageIndex = 1
            Else
                li.ImageIndex = 0
            End If
        Next
    End Sub

    Private Sub lw_DoubleClick(sender As Object, e As EventArgs) Handles lw.DoubleClick
        EditSelected()
    End Sub

    Private Sub lw_KeyDown(sender As Object, e As KeyEventArgs) Handles lw.KeyDown
        If e.KeyCode = Keys.Enter Then
            EditSelected()
        End If

        If e.KeyCode = Keys.Delete Then
            DeleteSelected()
        End If

        If (e.KeyCode = Keys.N) And (e.Control = True) Then
            AddJob()
        End If

        If e.KeyCode = Keys.Insert Then
            AddJob()
        End If
    End Sub

    Private Sub lw_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lw.SelectedIndexChanged
        SetSelected()
    End Sub

    Private Sub EditSelected()
        If _SelectedJob Is Nothing Then Exit Sub

        Using frmEdit As frmJobEdit = New frmJobEdit()
            frmEdit.Initialize(_SelectedJob)
            ' The list is reloaded only when the dialog returns OK, so cancelling leaves it
            ' unchanged.
            If frmEdit.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ShowJobs()
            End If
        End Using
    End Sub

    Private Sub SetSelected()
        If lw.Items.Count = 0 OrElse lw.SelectedItems.Count = 0 Then
            _SelectedJob = Nothing
            btnEdit.Enabled = False
            btnDelete.Enabled = False
            Exit Sub
        End If

        ' If the tag is not a Job, the cast throws and the selection is treated as empty.
        Try
            _SelectedJob = CType(lw.SelectedItems(0).Tag, Syveza.Entities.Job)
            btnEdit.Enabled = True
            btnDelete.Enabled = True
        Catch ex As Exception
            _SelectedJob = Nothing
            btnEdit.Enabled = False
            btnDelete.Enabled = False
        End Try
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        AddJob()
    End Sub

    Private Sub AddJob()
        Dim itmJob As Syveza.Entities.Job = New Syveza.Entities.Job(SharedSession.Session)
        itmJob.Id = System.Guid.NewGuid()
        itmJob.Name = "New job"
        itmJob.Description = ""
        itmJob.Active = False

        ' The seconds are dropped so the first run falls on a whole minute: at 14:37:52, Rundate
        ' becomes 15:37:00.
        Dim thisMinute As Date = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 0)
        itmJob.Rundate = thisMinute.AddHours(1)
        itmJob.RunEvery = 1
        itmJob.RunWeekends = False
        itmJob.RunStep = SchedulInterval.Hour

        ' The job is added before the editor opens, so it stays in the collection even if the
        ' dialog is cancelled.
        SharedSession.Session.Jobs.Add(itmJob)
        ShowJobs()

        ' ShowJobs cleared the selection, so the new job is set again before the editor opens for
        ' it.
        _SelectedJob = itmJob
        EditSelected()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        DeleteSelected()
    End Sub

    Private Sub DeleteSelected()
        If _SelectedJob Is Nothing Then Exit Sub

        If MessageBox.Show(SharedSession.Session.Translate.GetText("DELETE") & " '" & _SelectedJob.Name & "'?",
                              SharedSession.Session.Translate.GetText("DELETE"),
                              MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            ' Remove jobs
            SharedSession.Session.Jobs.Remove(_SelectedJob)
            ShowJobs()
        End If
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        EditSelected()
    End Sub

    Private Sub btnSched_Click(sender As Object, e As EventArgs) Handles btnSched.Click
        SharedSession.Session.Jobs.ExecuteScheduler(True)
        ' This message is shown once ExecuteScheduler returns, and its text is not passed through
        ' Translate.
        MessageBox.Show("Jobs complete", "Start jobs", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
