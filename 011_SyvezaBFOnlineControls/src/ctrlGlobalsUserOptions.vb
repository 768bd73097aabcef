' A Windows Forms user control that shows and edits the current global user's profile. Initialize
' copies login, display name and email into text boxes, loads icons into an image list, and then
' fills the mapping list, whose items find their icons in that list by key. The history grid stays
' empty until its tab is first selected. Saving writes email and display name back through
' Session.GlobalUsers and raises onClose. Cancel re-raises the stored display name.
Imports System.IO
Imports Syveza.Entities

Public Class ctrlGlobalsUserOptions
    Public Event onClose()
    Public Event onFullnameChanged(s As String)

    ''' <summary>
    ''' Set only by Initialize and read by the cached-password delete button.
    ''' </summary>
    Private pwdFile As String = ""

    Public Sub Initialize()
        Try
            txtLogin.Text = Session.GlobalUsers.Current.Login
            txtFullName.Text = Session.GlobalUsers.Current.Displayname
            txtEmail.Text = Session.GlobalUsers.Current.Email

            LoadImageDbList()
            ShowMappings()

            ' GetDirectoryName takes the parent of UserAppDataPath, so the file is looked for one
            ' level above it. The button is enabled only if the file exists when the control
            ' loads.
            pwdFile = Path.Combine(Path.GetDirectoryName(Application.UserAppDataPath), "global.pwd")
            If File.Exists(pwdFile) Then
                DelCachedPassword.Enabled = True
            End If
        Catch ex As Exception
            Session.Exceptions.Report("ctrlGlobalUserOptions.Initialize():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Calls p_GlobalUser_GetLog with the current user's id and binds the first returned table. On
    ''' error the grid stays unbound, so selecting the tab again retries.
    ''' </summary>
    Private Sub LoadHistory()
        Try
            Dim params As New List(Of QueryParameter)
            params.Add(New QueryParameter("@Id", DbType.Guid, Session.GlobalUsers.Current.Id))

            Dim res As New DataResult("p_GlobalUser_GetLog", params, QueryDestination.DataSet, Session)
            dg.DataSource = res.Ds.Tables(0)
        Catch ex As Exception
            Session.Exceptions.Report("ctrlGlobalUserOptions.LoadHistory():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadImageDbList()
        Try
            imglstDbIcons.Images.Clear()
            ' Creating the handle first makes Add copy each image into the list, so the loaded
            ' image can be released at once.
            Dim listHandle As IntPtr = imglstDbIcons.Handle
            ' The file name with its extension becomes the image key, so mapping.Icon must match
            ' it exactly for ShowMappings to show an icon. A missing icons folder is reported and
            ' leaves the list empty.
            Dim files() As String = Directory.GetFiles(Application.StartupPath & "\icons", "*.png")
            For Each fileName In files
                Dim fi As New System.IO.FileInfo(fileName)
                Using img As Image = Image.FromFile(fileName)
                    imglstDbIcons.Images.Add(fi.Name, img)
                End Using
            Next
        Catch ex As Exception
            Session.Exceptions.Report("ctrlGlobalUserOptions.LoadImageList():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub ShowMappings()
        Try
            ' Заполняем список привязок
            lwMappings.Items.Clear()
            ' Tag keeps the mapping object so DeleteSelectedMappings can cast it back. Columns run
            ' customer, display name, local username.
            For Each mapping In Session.GlobalUsers.GetMappings()
                Dim lvi = lwMappings.Items.Add(mapping.Customername)
                lvi.SubItems.Add(mapping.Displayname)
                lvi.SubItems.Add(mapping.LocalUsername)
                lvi.Tag = mapping
                lvi.ImageKey = mapping.Icon
            Next
        Catch ex As Exception
            Session.Exceptions.Report("ctrlGlobalUserOptions.ShowMappings():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' txtFullName_TextChanged broadcasts every keystroke, so cancel re-sends the unsaved
        ' stored name to undo what listeners show.
        RaiseEvent onFullnameChanged(Session.GlobalUsers.Current.Displayname)
        RaiseEvent onClose()
    End Sub

    Private Sub btnDeleteMapping_Click(sender As Object, e As EventArgs) Handles btnDeleteMapping.Click
        DeleteSelectedMappings()
    End Sub

    ''' <summary>
    ''' Acts on checked items, not selected ones, and only after confirmation. The Delete key and
    ''' the button share this path.
    ''' </summary>
    Private Sub DeleteSelectedMappings()
        If lwMappings.Items.Count = 0 Then Return
        If lwMappings.CheckedItems.Count = 0 Then Return

        If MessageBox.Show("Delete selected mappings?", "Delete mappings", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each mapping As ListViewItem In lwMappings.CheckedItems
                Dim gum As GlobalUserMapping = mapping.Tag
                Session.GlobalUsers.RemoveMapping(gum)
            Next

            ShowMappings()
        End If
    End Sub

    Private Sub lwMappings_KeyDown(sender As Object, e As KeyEventArgs) Handles lwMappings.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteSelectedMappings()
        End If
    End Sub

    Private Sub txtFullName_TextChanged(sender As Object, e As EventArgs) Handles txtFullName.TextChanged
        ' Also fires when Initialize assigns the text.
        RaiseEvent onFullnameChanged(txtFullName.Text)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Login is never written back; only email and display name are saved.
        Session.GlobalUsers.Current.Email = txtEmail.Text
        Session.GlobalUsers.Current.Displayname = txtFullName.Text
        Session.GlobalUsers.Save(Session.GlobalUsers.Current)

        RaiseEvent onClose()
    End Sub

    Private Sub btnChangePassword_Click(sender As Object, e As EventArgs) Handles btnChangePassword.Click
        Dim f As New frmGlobalUserChangePassword
        f.Initialize()
        f.ShowDialog(Me)
    End Sub

    Private Sub TabControl1_TabIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedTab.Name = tabHistory.Name Then
            ' A non-null DataSource means history was already loaded, so each control queries it
            ' at most once.
            If dg.DataSource Is Nothing Then
                LoadHistory()
            End If
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim f As New frmGlobalUserMappingsAdd
        f.Initialize()
        ' The list is rebuilt only when the dialog returns OK.
        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ShowMappings()
        End If
    End Sub

    Private Sub DelCachedPassword_Click(sender As Object, e As EventArgs) Handles DelCachedPassword.Click
        If File.Exists(pwdFile) Then
            Try
                File.Delete(pwdFile)
                MessageBox.Show("Password file deleted", "Delete password file", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ' Disabled only after a successful delete. On failure the error is reported and
                ' the button stays enabled.
                DelCachedPassword.Enabled = False
            Catch ex As Exception
                Session.Exceptions.Report("ctrlGlobalUserOptions.DelCachedPassword_Click():" & ex.Message, ex)
            End Try
        End If
    End Sub
End Class
