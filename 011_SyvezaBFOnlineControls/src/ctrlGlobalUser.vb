' Shows the logged-in global user's display name in a label and, on a click of the label or
' picture box, a context menu to log off, open options, or switch to another mapped server.
' Initialize wires session events so the label and menu are rebuilt whenever the user, the
' mappings or the invoice login change. Picking a mapping stores it as the next connection and
' then logs out of invoices.
Imports Syveza.Entities

Public Class ctrlGlobalUser
    Public Event onLogOff()

    Public Sub Initialize()
        ' Handlers are added on every call, so Initialize should run once per control, or each
        ' event would rebuild the menu several times.
        AddHandler SharedSession.Session.GlobalUsers.onGlobalUserChanged, AddressOf SetCaptions
        SetCaptions()
        LoadMenu()

        AddHandler SharedSession.Session.GlobalUsers.onMappingsEdited, AddressOf LoadMenu
        AddHandler SharedSession.Session.Invoices.onLogout, AddressOf LoadMenu
    End Sub

    Public Sub LoadMenu()
        ' Images loaded from disk are disposed before clearing, so repeated rebuilds do not pile
        ' up image resources or keep the icon files locked.
        For Each oldItem As ToolStripItem In ctxGlobal.Items
            Dim oldImage As System.Drawing.Image = oldItem.Image
            If oldImage IsNot Nothing Then
                oldItem.Image = Nothing
                oldImage.Dispose()
            End If
        Next
        ctxGlobal.Items.Clear()

        ' With no user logged in, the menu stays empty.
        If SharedSession.Session.GlobalUsers.Current Is Nothing Then
            Exit Sub
        End If

        AddHandler ctxGlobal.Items.Add("Log off").Click, AddressOf LogOff
        AddHandler ctxGlobal.Items.Add("Options").Click, AddressOf ShowOptions
        ctxGlobal.Items.Add("-")
        For Each mapping As GlobalUserMapping In SharedSession.Session.GlobalUsers.GetMappings
            Dim item As ToolStripItem
            item = ctxGlobal.Items.Add("[" + mapping.Customername + "] - " + mapping.Displayname)
            item.Tag = mapping
            ' A missing icon file makes FromFile throw and stops the rest of the menu build.
            item.Image = System.Drawing.Image.FromFile(Application.StartupPath + "\icons\" + mapping.Icon)

            ' The entry for the server already connected is disabled and gets no click handler, so
            ' it cannot be chosen again.
            If SharedSession.Session.Invoices.CurrentServer IsNot Nothing Then
                If mapping.Serialnumber = SharedSession.Session.Invoices.CurrentServer.SerialNumber Then
                    item.Enabled = False
                End If
            End If

            If item.Enabled Then
                AddHandler item.Click, AddressOf MenuClickMapping
            End If
        Next
    End Sub

    Private Sub LogOff(ByVal sender As Object, ByVal e As System.EventArgs)
        If MessageBox.Show("Log off?", "Log off", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            SharedSession.Session.GlobalUsers.LogOff()

            RaiseEvent onLogOff()
        End If
    End Sub

    Private Sub ShowOptions(ByVal sender As Object, ByVal e As System.EventArgs)
        Using frm As New frmGlobalUserOptions
            frm.Initialize()
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub MenuClickMapping(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As ToolStripItem
        item = CType(sender, ToolStripItem)
        Dim gum As GlobalUserMapping
        ' Tag holds the GlobalUserMapping set in LoadMenu.
        gum = CType(item.Tag, GlobalUserMapping)

        ' NextConnect is set before Logout is called, so it is already in place while the logout
        ' runs.
        SharedSession.Session.GlobalUsers.NextConnect = gum
        SharedSession.Session.Invoices.Logout()
    End Sub

    Private Sub SetCaptions()
        If SharedSession.Session.GlobalUsers.Current Is Nothing Then
            lblGlobalUser.Text = ""
        Else
            lblGlobalUser.Text = SharedSession.Session.GlobalUsers.Current.Displayname
        End If
    End Sub

    Private Sub ShowContext()
        Dim t As Point
        t = PictureBox4.Location
        ' Offsets the picture box's location by 200 pixels left and 15 down, then shows the menu
        ' at that point relative to the label.
        t.X -= 200
        t.Y += 15
        ctxGlobal.Show(lblGlobalUser, t)
    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        ShowContext()
    End Sub

    Private Sub lblGlobalUser_Click(sender As Object, e As EventArgs) Handles lblGlobalUser.Click
        ShowContext()
    End Sub
End Class
