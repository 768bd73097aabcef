' Edits a job in a form. initialize fills the interval list with translated unit names, copies the
' job's fields into the controls and passes the job to the task list, keeping a reference to it.
' OK writes the controls back onto that same job object, saves it through the session's job store,
' then raises onOK. Cancel only raises onCancel. initialize must run before OK is clicked, because
' Save uses the stored job.
Imports Syveza.Entities

Public Class ctrlJobEdit
#Region " Events "
    Public Event onOK()
    Public Event onCancel()
#End Region

#Region " Private members "
    Private _Job As Job
#End Region

#Region " Public methods "
    Public Sub initialize(ByVal Job As Job)
        ' Clearing first stops repeated initialize calls from adding duplicate entries. The order
        ' of the four items fixes the index mapping used below and in Save.
        RunInterval.Items.Clear()
        RunInterval.Items.Add(SharedSession.Session.Translate.GetText("MINUTES"))
        RunInterval.Items.Add(SharedSession.Session.Translate.GetText("HOURS"))
        RunInterval.Items.Add(SharedSession.Session.Translate.GetText("DAYS"))
        RunInterval.Items.Add(SharedSession.Session.Translate.GetText("MONTHS"))

        _Job = Job

        ctTaskList.Initialize(Job)

        txtDesc.Text = Job.Description
        txtName.Text = Job.Name
        chkActive.Checked = Job.Active

        SetCaptions()
        txtName.Select()

        RunDate.Value = Job.Rundate

        RunEvery.Text = Job.RunEvery.ToString
        ' Maps RunStep to list positions 0 to 3. A value outside these four cases sets no
        ' selection here.
        Select Case (Job.RunStep)
            Case SchedulInterval.Minute
                RunInterval.SelectedIndex = 0

            Case SchedulInterval.Hour
                RunInterval.SelectedIndex = 1

            Case SchedulInterval.Day
                RunInterval.SelectedIndex = 2

            Case SchedulInterval.Month
                RunInterval.SelectedIndex = 3
        End Select
        RunWeekends.Checked = Job.RunWeekends

        lblEvery.Text = SharedSession.Session.Translate.GetText("EVERY")
        lblSchedule.Text = SharedSession.Session.Translate.GetText("SCHEDULE")
    End Sub
#End Region

#Region " Private methods "
    Private Sub SetCaptions()
        lblActive.Text = SharedSession.Session.Translate.GetText("ACTIVE")
        lblDesc.Text = SharedSession.Session.Translate.GetText("DESCRIPTION")
        lblName.Text = SharedSession.Session.Translate.GetText("NAME")
        TabGeneral.Text = SharedSession.Session.Translate.GetText("GENERAL")
        TabTasks.Text = SharedSession.Session.Translate.GetText("TASKS")

        btnOK.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
    End Sub

    Private Sub Save()
        _Job.Description = txtDesc.Text
        _Job.Active = chkActive.Checked
        _Job.Name = txtName.Text
        _Job.Rundate = CDate(RunDate.Value)
        ' CInt throws if the text is not a number, so Jobs.Save is not reached in that case.
        _Job.RunEvery = CInt(RunEvery.Text)
        ' This reverses the mapping in initialize. With no selection, RunStep keeps its previous
        ' value.
        Select Case (RunInterval.SelectedIndex)
            Case 0
                _Job.RunStep = SchedulInterval.Minute

            Case 1
                _Job.RunStep = SchedulInterval.Hour

            Case 2
                _Job.RunStep = SchedulInterval.Day

            Case 3
                _Job.RunStep = SchedulInterval.Month
        End Select
        _Job.RunWeekends = RunWeekends.Checked

        ' The Job instance given to initialize is changed in place, so the caller's object holds
        ' the edits.
        SharedSession.Session.Jobs.Save(_Job)
    End Sub
#End Region

#Region " Event handlers "
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Save runs before onOK. If Save throws, onOK is not raised.
        Save()
        RaiseEvent onOK()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    Private Sub ctTaskList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles ctTaskList.Load

    End Sub
#End Region
End Class
