' Runs a chain of connectivity checks and writes each result into the second column of a six-row
' list view. It first resolves the database server address by DNS. It then tries the FTP test in
' the first mode and falls back to the second, storing whichever succeeded as a per-computer user
' setting. The start button is disabled while the checks run and is re-enabled on every exit path.
Imports Syveza.SharedSession

Public Class frmFTPConnection

  Private Sub btnStartTests_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartTests.Click
    StartTests()
  End Sub

  Public Sub Initialize()
    Me.Text = "FTP Connection Test"
    ' The close button text comes from the translation service under the key "CLOSE", while the
    ' window title stays fixed.
    btnCancel.Text = Session.Translate.GetText("CLOSE")
  End Sub

  Private Sub StartTests()
    btnStartTests.Enabled = False
    Dim lwi As ListViewItem = Nothing

    ' Gives rows 0 to 5 a second subitem on the first run and blanks it on later runs, so results
    ' can be written by index; the list must already hold at least six items.
    If lw.Items(0).SubItems.Count < 2 Then lw.Items(0).SubItems.Add("") Else lw.Items(0).SubItems(1).Text = ""
    If lw.Items(1).SubItems.Count < 2 Then lw.Items(1).SubItems.Add("") Else lw.Items(1).SubItems(1).Text = ""
    If lw.Items(2).SubItems.Count < 2 Then lw.Items(2).SubItems.Add("") Else lw.Items(2).SubItems(1).Text = ""
    If lw.Items(3).SubItems.Count < 2 Then lw.Items(3).SubItems.Add("") Else lw.Items(3).SubItems(1).Text = ""
    If lw.Items(4).SubItems.Count < 2 Then lw.Items(4).SubItems.Add("") Else lw.Items(4).SubItems(1).Text = ""
    If lw.Items(5).SubItems.Count < 2 Then lw.Items(5).SubItems.Add("") Else lw.Items(5).SubItems(1).Text = ""

    lwi = lw.Items(0)
    Try
      ' The returned addresses are discarded; only whether resolution throws matters, and a
      ' failure leaves the FTP rows blank.
      System.Net.Dns.GetHostAddresses(Session.Databases.ServerAddres)
      lw.Items(0).SubItems(1).Text = "OK"
    Catch ex As Exception
      lw.Items(0).SubItems(1).Text = "ERROR"
      btnStartTests.Enabled = True
      Exit Sub
    End Try

    ' A success with True records ACTIVE and marks the second row SKIPPED, since no second attempt
    ' is made.
    If Session.Documents.TestFTPConnection(True, Application.CommonAppDataPath) = True Then
      lw.Items(1).SubItems(1).Text = "OK"
      lw.Items(2).SubItems(1).Text = "SKIPPED"
      ' The key includes the trimmed machine name, so a computer named "PC01" stores its mode
      ' under "FTPCONNECTION_PC01".
      Session.UserSettings.SetValue("FTPCONNECTION_" & My.Computer.Name.Trim, "ACTIVE")
      MessageBox.Show("Connectionmode has been set to ACTIVE mode", "Set FTP Connection Mode", MessageBoxButtons.OK, MessageBoxIcon.Information)
    Else
      lw.Items(1).SubItems(1).Text = "ERROR"
      If Session.Documents.TestFTPConnection(False, Application.CommonAppDataPath) = True Then
        lw.Items(2).SubItems(1).Text = "OK"
        Session.UserSettings.SetValue("FTPCONNECTION_" & My.Computer.Name.Trim, "PASSIVE")
        MessageBox.Show("Connectionmode has been set to PASSIVE mode", "Set FTP Connection Mode", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        lw.Items(2).SubItems(1).Text = "ERROR"
        btnStartTests.Enabled = True
        Exit Sub
      End If
    End If

    ' Rows 3 to 5 get OK without checks of their own once either FTP attempt has succeeded.
    lw.Items(3).SubItems(1).Text = "OK"
    lw.Items(4).SubItems(1).Text = "OK"
    lw.Items(5).SubItems(1).Text = "OK"

    btnStartTests.Enabled = True
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub

  Private Sub frmFTPConnection_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyCode = Keys.Escape Then
      Me.Close()
    End If
  End Sub
End Class
