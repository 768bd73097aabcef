Public Class ctrlSelectLanguage
    Public Delegate Sub onCloseEventHandler()
    Public Event onClose As onCloseEventHandler
    ''' <summary>
    ''' Kept in step with the list box by lb_SelectedIndexChanged; it is Nothing until an item is
    ''' selected.
    ''' </summary>
    Private _Selected As Entities.Language = Nothing

    Public Sub Initialize()
        ' Subscribing here lets the button captions follow later language changes made through the
        ' shared translator.
        AddHandler SharedSession.Session.Translate.onLanguageChanged, AddressOf SetCaptions

        lb.Items.Clear()
        lb.Select()

        Dim MyLanguages As List(Of Syveza.Entities.Language) = SharedSession.Session.Translate.Languages()
        For Each l As Syveza.Entities.Language In MyLanguages
            lb.Items.Add(l)

            ' Setting SelectedItem raises SelectedIndexChanged, which fills _Selected, so the
            ' current language counts as chosen without a click.
            If l.LanguageKey = SharedSession.Session.Translate.Language Then
                lb.SelectedItem = l
            End If
        Next

        SetCaptions()
    End Sub

    Private Sub SetCaptions()
        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
    End Sub

    Private Sub lb_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb.DoubleClick
        UseSelected()
    End Sub

    Private Sub lb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lb.KeyDown
        If (e.KeyCode = Keys.Enter) Then UseSelected()
    End Sub

    Public Sub ApplyLanguage()
        ' _Selected must be set before this is called, or this line throws because nothing here
        ' catches errors. Nothing is saved when the chosen key already matches the current
        ' language.
        If (_Selected.LanguageKey <> SharedSession.Session.Translate.Language) Then
            SharedSession.Session.Translate.Language = _Selected.LanguageKey
            SaveLanguage()
            SharedSession.Session.UserSettings.SetValue("DEFAULT_LANGUAGE", _Selected.LanguageKey)
        End If
    End Sub

    Private Sub lb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb.SelectedIndexChanged
        _Selected = CType(lb.SelectedItem, Syveza.Entities.Language)
    End Sub

    Private Sub UseSelected()
        Try
            ' _Selected is Nothing when the list is empty or nothing is selected. Nothing is saved
            ' and onClose is not raised, so the control stays open.
            If _Selected Is Nothing Then Exit Sub
            SaveLanguage()
            SharedSession.Session.Translate.Language = _Selected.LanguageKey
            SharedSession.Session.UserSettings.SetValue("DEFAULT_LANGUAGE", _Selected.LanguageKey)
            ' onClose is raised only after the language has been applied and stored. On an
            ' exception, the error is reported and the control stays open.
            RaiseEvent onClose()
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("SelectLanguage.UseSelected(" & _Selected.LanguageKey & " ):" + ex.Message, ex)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        UseSelected()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent onClose()
    End Sub

    ''' <summary>
    ''' Writes the chosen key to language.dat in the user's local app-data folder. Errors are
    ''' reported rather than thrown, so callers still go on to change the language even if the file
    ''' write fails.
    ''' </summary>
    Private Sub SaveLanguage()
        Try
            ' Save to file 
            Dim FileName As String = IO.Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "language.dat")
            If (IO.File.Exists(FileName)) Then IO.File.Delete(FileName)
            System.IO.File.WriteAllText(FileName, _Selected.LanguageKey)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("SelectLanguage.SaveLanguage():" + ex.Message, ex)
        End Try
    End Sub
End Class
