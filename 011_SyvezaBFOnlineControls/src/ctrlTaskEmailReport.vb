' Edits an e-mail report task in a WinForms user control. Initialize stores the task and fills the
' captions and fields from it. OK copies the fields back, saves the task and raises onOK, while
' Cancel only raises onCancel. F5 or the preview button runs the query text and shows its first
' result table in the grid, and Execute saves and runs the task after a yes/no prompt. Initialize
' must be called before any button is used, because every handler reads _Task.
Imports Syveza.Entities.Tasks

Public Class ctrlTaskEmailReport
    Public Event onCancel()
    Public Event onOK()

    Private _Task As EmailReport

    Public Sub Initialize(Task As EmailReport)
        _Task = Task
        ShowCaptions()
    End Sub

    Public ReadOnly Property SelectedTask() As EmailReport
        Get
            Return _Task
        End Get
    End Property

    Private Sub ShowCaptions()
        btnOK.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
        lblName.Text = SharedSession.Session.Translate.GetText("NAME")
        lblMailfield.Text = SharedSession.Session.Translate.GetText("MAILCOLUMN")
        lblSubjectReport.Text = "Subject"
        lblBodyReport.Text = "BODY"
        chkActive.Text = SharedSession.Session.Translate.GetText("ACTIVE")

        txtName.Text = _Task.Name
        txtSQL.Text = _Task.SQL
        txtMailField.Text = _Task.EmailColumn
        bodyReport.Initialize()
        SubjectReport.Initialize()

        chkActive.Checked = _Task.Active
        ' An empty key leaves each picker with whatever its own Initialize selected. Save writes
        ' an empty key back when nothing is selected, so "no report" survives a round trip.
        If _Task.SubjectReportKey <> "" Then SubjectReport.SelectedReport = SharedSession.Session.Reports.Item(_Task.SubjectReportKey)
        If _Task.BodyReportKey <> "" Then bodyReport.SelectedReport = SharedSession.Session.Reports.Item(_Task.BodyReportKey)
        txtSubjectParameters.Text = _Task.SubjectParameters
        txtBodyParameters.Text = _Task.BodyParameters
    End Sub

    Private Sub Save()
        _Task.Active = chkActive.Checked
        ' Only the body parameters and the e-mail column are trimmed; the name, SQL and subject
        ' parameters are stored exactly as typed.
        _Task.BodyParameters = txtBodyParameters.Text.Trim
        If bodyReport.SelectedReport Is Nothing Then
            _Task.BodyReportKey = ""
        Else
            _Task.BodyReportKey = bodyReport.SelectedReport.KeyName
        End If
        _Task.EmailColumn = txtMailField.Text.Trim
        _Task.Name = txtName.Text
        _Task.SQL = txtSQL.Text
        _Task.SubjectParameters = txtSubjectParameters.Text
        If SubjectReport.SelectedReport Is Nothing Then
            _Task.SubjectReportKey = ""
        Else
            _Task.SubjectReportKey = SubjectReport.SelectedReport.KeyName
        End If
        _Task.Save()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Save()
        RaiseEvent onOK()
    End Sub

    ''' <summary>
    ''' This handler fires for the control itself, and txtSQL has its own handler, so F5 also
    ''' previews while the query box has focus.
    ''' </summary>
    Private Sub ctrlTaskEmailReport_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then Preview()
    End Sub

    Private Sub btnPreView_Click(sender As Object, e As EventArgs) Handles btnPreView.Click
        Preview()
    End Sub

    ''' <summary>
    ''' Preview runs the text in the SQL box rather than the saved task, so unsaved edits can be
    ''' tested. An empty query clears the grid, and a failing query clears it and shows the
    ''' exception message.
    ''' </summary>
    Private Sub Preview()
        Dim SQL As String = txtSQL.Text.Trim
        If SQL = "" Then
            dg.DataSource = Nothing
        Else
            Try
                dg.DataSource = SharedSession.Session.Invoices.ExecuteSQL(SQL).Tables(0)
            Catch ex As Exception
                dg.DataSource = Nothing
                MessageBox.Show(ex.Message, "SQL Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    Private Sub txtSQL_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSQL.KeyDown
        If e.KeyCode = Keys.F5 Then Preview()
    End Sub

    Private Sub btnExecute_Click(sender As Object, e As EventArgs) Handles btnExecute.Click
        If MessageBox.Show("Er du sikker?", "Execute", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            ' The task is saved as it currently stands, without copying the form fields first, so
            ' unsaved edits are not part of this run.
            _Task.Save()
            _Task.Execute()
            MessageBox.Show("Job executed successfully", "Execute job", MessageBoxButtons.OK)
        End If
    End Sub
End Class
