''' <summary>
''' Dialog for editing translations, columns and languages through three child controls. Initialize
''' sets these controls up after syncing language keys and translating the form captions. Any close,
''' including Escape and the buttons, raises FormClosing, which offers to save pending ctTrans and
''' ctColumns edits. Only the OK button saves ctLanguages, and it does so before Close, so that save
''' happens before the prompt appears.
''' </summary>
Public Class frmTranslateAllLanguages
    Public Sub Initialize()
        SharedSession.Session.Translate.SyncronizeLanguageKeys()

        Me.Text = SharedSession.Session.Translate.GetText("TRANSLATE")
        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")

        ctTrans.Initialize()
        ctColumns.Initialize()
        ctLanguages.Initialize()
        ctLanguages.ToolStrip1.Visible = False

        ' In local database mode the first two tabs are removed, though their controls were
        ' already initialized above.
        If SharedSession.Session.Configuration.Databasemode = DatabaseModeEnum.Local Then
            TabControl1.TabPages.Remove(TabPage1)
            TabControl1.TabPages.Remove(TabPage2)
        End If
    End Sub
    Private Sub frmTranslateAllLanguages_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.SaveChanges()
    End Sub
    Private Sub frmTranslateAllLanguages_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Keys.F1 Then
            SharedSession.Session.AppHelp.Displayhelp(Me.Name)
        End If
    End Sub

    Private Sub SaveChanges()
        ' Or evaluates both HasChanges checks; answering No discards the edits in both controls.
        If ctTrans.HasChanges Or ctColumns.HasCHanges Then
            If MessageBox.Show(SharedSession.Session.Translate.GetText("SAVE_CHANGES") & "?", SharedSession.Session.Translate.GetText("SAVE_CHANGES"), _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ctTrans.Save()
                ctColumns.Save()
            End If
        End If
    End Sub
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        ctLanguages.Save()
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
