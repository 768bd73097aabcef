' A user control edits a report's description, key and body in text boxes and previews its
' rendered HTML in an embedded browser. Initialize stores the report and fills the boxes. The
' Report property, previews and saves copy the boxes back into that same object before using it. A
' preview deletes earlier preview files, renders with the argument text into a new uniquely named
' file, then navigates the browser to it.
Imports Syveza.Entities

Public Class ctrlReports_Edit

    Private _Report As Report

    ''' <summary>
    ''' Must run before Report or any render, since those write into the stored report.
    ''' </summary>
    Public Sub Initialize(ByVal r As Report)
        _Report = r
        txtDescription.Text = r.Description
        txtKey.Text = r.KeyName
        txtReport.Text = r.ReportData
        ' Локализация
        Captions()
    End Sub

    Private Sub Captions()
        lblDesc.Text = SharedSession.Session.Translate.GetText("DESCRIPTION")
        lblKey.Text = SharedSession.Session.Translate.GetText("KEY")
        TabGeneral.Text = SharedSession.Session.Translate.GetText("GENERAL")
        TabReport.Text = SharedSession.Session.Translate.GetText("REPORT")
    End Sub

    ''' <summary>
    ''' Each read writes the current text-box values into the stored report.
    ''' </summary>
    Public ReadOnly Property Report() As Entities.Report
        Get
            Save()
            Return _Report
        End Get
    End Property

    Private Sub Save()
        _Report.Description = txtDescription.Text
        _Report.KeyName = txtKey.Text
        _Report.ReportData = txtReport.Text
    End Sub

    Private Sub btnRender_Click(sender As Object, e As EventArgs) Handles btnRender.Click
        Preview()
    End Sub

    Private Sub Preview()
        Try
            ' Copies unsaved edits so the render sees them.
            Save()

            ' Очищаем папку от предыдущих превью
            DeletePreviews()

            ' Целевой файл
            Dim targetFileName As String _
                = Application.CommonAppDataPath + "\preview_" + Guid.NewGuid().ToString() + ".htm"

            ' Записываем получившийся после рендеринга HTML в файл
            IO.File.WriteAllText(targetFileName, SharedSession.Session.Reports.Render(_Report, txtArguments.Text),
                System.Text.Encoding.UTF8)
            Ie.Navigate(targetFileName)
        Catch ex As Exception
            ' Any failure in deleting, rendering, writing or navigating shows this message instead
            ' of propagating.
            MessageBox.Show(ex.Message, "Could not render report", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub DeletePreviews()
        ' Список файлов для удаления
        Dim toDelete As New List(Of String)

        ' Matches any file whose name starts with "preview", not only ones this control wrote.
        For Each s As String In IO.Directory.GetFiles(Application.CommonAppDataPath)
            Dim fi As New IO.FileInfo(s)
            ' Удаляем превью
            If fi.Name.StartsWith("preview") Then toDelete.Add(s)
        Next

        For Each s As String In toDelete
            ' A file that cannot be deleted is skipped and retried on the next preview.
            Try
                IO.File.Delete(s)
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub RenderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenderToolStripMenuItem.Click
        Preview()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If sdlg.ShowDialog() = DialogResult.OK Then
            If IO.File.Exists(sdlg.FileName) Then
                IO.File.Delete(sdlg.FileName)
            End If
            Save()
            ' Renders without the argument text, unlike a preview.
            IO.File.WriteAllText(sdlg.FileName, SharedSession.Session.Reports.Render(_Report))
        End If
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs)
        Ie.Print()
    End Sub

    Private Sub TabGeneral_Click(sender As Object, e As EventArgs) Handles TabGeneral.Click

    End Sub

End Class
