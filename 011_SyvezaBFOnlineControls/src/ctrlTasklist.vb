' Shows a job's task list in a list view and lets the user add, edit and delete email-report tasks
' through a dialog. Initialize must run first: it stores the job, ties its task list to the job's
' id, disables the selection buttons and fills the view. Selecting a row sets _Task through
' SetSelected, and the edit and delete paths act on that field. After every change the view is
' rebuilt from _Job.TaskList.Items rather than patched in place.
Imports Syveza.Entities

Public Class ctrlTasklist
    Private _Job As Job
    Private _Task As TaskListItem

    ''' <summary>
    ''' Initializes control
    ''' </summary>
    ''' <param name="Job"></param>
    ''' <remarks></remarks>
    Public Sub Initialize(ByVal Job As Entities.Job)
        ' LoadTasks and AddTask read _Job, so Initialize must be called before the control is
        ' used.
        _Job = Job
        _Job.TaskList.JobId = Job.Id
        ' The buttons stay disabled until a row is selected, because _Task has not been set yet.
        EnableButtons(False)
        LoadTasks()
    End Sub

    Private Sub EnableButtons(ByVal Enable As Boolean)
        btnEdit.Enabled = Enable
        btnDelete.Enabled = Enable
        btnUp.Enabled = Enable
        btnDown.Enabled = Enable
    End Sub

    Private Sub AddTask()
        Dim Email As New Entities.Tasks.EmailReport(SharedSession.Session)
        ' The report gets its id before the dialog opens, so the new list item can point to it
        ' through TaskId.
        Email.Id = Guid.NewGuid

        Dim dlg As New frmTaskEmailReport

        dlg.Initialize(Email)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim TaskListItem As New TaskListItem(SharedSession.Session)
            TaskListItem.Id = Guid.NewGuid
            TaskListItem.JobId = _Job.Id
            TaskListItem.TaskId = Email.Id
            ' The new item goes at the end: with three rows shown, TaskIndex becomes 3, the next
            ' zero-based slot.
            TaskListItem.TaskIndex = lw.Items.Count
            TaskListItem.TaskType = TaskType.EmailReport
            _Job.TaskList.Save(TaskListItem)

            LoadTasks()
        End If
    End Sub

    Private Sub DeleteSelected()
        ' Both checks are needed, because _Task can keep an earlier selection after the view has
        ' been rebuilt with no row selected.
        If _Task Is Nothing OrElse lw.SelectedItems.Count = 0 Then Exit Sub

        If MessageBox.Show(SharedSession.Session.Translate.GetText("DELETE") + lw.SelectedItems(0).Text + "?", _
                           SharedSession.Session.Translate.GetText("DELETE"), MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The deletion acts on _Task, the item captured at the last selection change, and not
            ' on the row's Tag read again here.
            _Task.Delete()
            LoadTasks()
        End If
    End Sub

    Private Sub LoadTasks()
        lw.Items.Clear()

        ' Each row's Tag holds its task list item so SetSelected can recover it; image 1 marks an
        ' enabled task and image 0 a disabled one.
        For Each ti In _Job.TaskList.Items
            Dim lwi As ListViewItem = lw.Items.Add(ti.Displayname)
            If ti.Enabled Then lwi.ImageIndex = 1 Else lwi.ImageIndex = 0
            lwi.Tag = ti
        Next
    End Sub

    Private Sub EditTask()
        If _Task Is Nothing Then Exit Sub

        ' Only email-report tasks have an editor, so for any other task type nothing opens.
        Select Case _Task.TaskType
            Case TaskType.EmailReport
                Dim Dlg As New frmTaskEmailReport
                Dim Email As New Entities.Tasks.EmailReport(SharedSession.Session)

                ' The stored report is loaded by the item's TaskId, so the dialog edits existing
                ' data; the list reloads only on OK, which refreshes the display names.
                Email.Load(_Task.TaskId)
                Dlg.Initialize(Email)
                If Dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    LoadTasks()
                End If
        End Select
    End Sub

    Private Sub SetSelected()
        If lw.Items.Count = 0 Then
            _Task = Nothing
            EnableButtons(False)
        Else
            If lw.SelectedItems.Count = 0 Then
                _Task = Nothing
                EnableButtons(False)
            Else
                ' Only the first selected row is used, even when several are selected.
                _Task = lw.SelectedItems(0).Tag
                EnableButtons(True)
            End If
        End If
    End Sub

    Private Sub lw_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lw.DoubleClick
        EditTask()
    End Sub

    Private Sub lw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lw.KeyDown
        If e.KeyCode = Keys.Enter Then EditTask()
        If e.KeyCode = Keys.Delete Then DeleteSelected()
        ' Ctrl+N and Insert both add a task.
        If e.KeyCode = Keys.N And e.Control = True Then AddTask()
        If e.KeyCode = Keys.Insert Then AddTask()
    End Sub

    Private Sub lw_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lw.SelectedIndexChanged
        SetSelected()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        AddTask()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        DeleteSelected()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        EditTask()
    End Sub
End Class
