' Lets the user choose which server the client talks to. The choice is either an HTTP API URL or a
' TCP host and port, and it is kept in a text file in the local user data folder. Load reads that
' file to prefill the fields. Testfields gates both buttons. The test button briefly points the
' shared session at the entered server. Save removes cached login and view files, logs off, and
' writes the new settings to both the file and the session.
Imports System.Windows.Forms
Imports System.IO
Public Class frmServerChange

    ''' <summary>
    ''' Full path of the server settings file. It is set in Load and read by Save, so Save depends
    ''' on Load having run first.
    ''' </summary>
    Private _ServerFile As String = ""

    Private Sub frmServerChange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            Me.Close()
        End If
    End Sub

    Private Sub frmServerChange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Outside the Jalnera configuration, the designer's server list is replaced by only the
        ' configured default API URL.
        If Not SharedSession.Session.Configuration.IsJalnera Then
            cboServer.Items.Clear()
            cboServer.Items.Add(SharedSession.Session.Configuration.DefaultApiUrl)
        End If

        _ServerFile = Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "bfonlineserver.txt")

        ' The file's lines follow what Save writes: connection string, server address, port, and
        ' optionally the API URL as a fourth line.
        If System.IO.File.Exists(_ServerFile) Then
            Dim servertxt() As String = System.IO.File.ReadAllLines(_ServerFile)
            ' A non-empty fourth line means HTTP mode, so the port box is hidden. Otherwise the
            ' address and port lines are shown, with the fixed address literal swapped for the
            ' configured default server address.
            If servertxt.Length() > 3 Then
                If servertxt(3).Length > 0 Then
                    cboServer.Items.Add(servertxt(3))
                    cboServer.Text = servertxt(3)
                    txtPort.Visible = False
                Else
                    cboServer.Items.Add(servertxt(1).Replace("203.0.113.10", SharedSession.Session.Configuration.DefaultServerAddress))
                    txtPort.Text = servertxt(2)
                    txtPort.Visible = True
                    cboServer.Text = servertxt(1).Replace("203.0.113.10", SharedSession.Session.Configuration.DefaultServerAddress)
                End If
            Else
                cboServer.Items.Add(servertxt(1).Replace("203.0.113.10", SharedSession.Session.Configuration.DefaultServerAddress))
                txtPort.Text = servertxt(2)
                txtPort.Visible = True
                cboServer.Text = servertxt(1).Replace("203.0.113.10", SharedSession.Session.Configuration.DefaultServerAddress)
            End If
        Else
            ' With no saved file, the configured default port and API URL are shown.
            txtPort.Text = SharedSession.Session.Configuration.DefaultPort.ToString()
            cboServer.Text = SharedSession.Session.Configuration.DefaultApiUrl
        End If

        Text = "Change server - " & SharedSession.Session.Configuration.SystemName
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If Not Testfields() Then
            MessageBox.Show("Please type URL for the server eg. https://api.example", "Change server", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return

        Else

            Dim result As DialogResult = MessageBox.Show("Are you sure you want to change the server?", "Change server", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.Yes Then


                ' File.Delete does not throw for a missing file, so these cached per-server files
                ' are removed without an existence check.
                System.IO.File.Delete(Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "Serialnumbers.txt"))
                System.IO.File.Delete(Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "viewstate.xml"))
                System.IO.File.Delete(Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "hiddendb.txt"))
                System.IO.File.Delete(Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "lastlogin.txt"))

                If System.IO.File.Exists(Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "globallogin.txt")) Then
                    System.IO.File.Delete(Path.Combine(SharedSession.Session.Documents.LocalUserAppDataPath, "globallogin.txt"))
                End If

                If System.IO.File.Exists(_ServerFile) Then
                    System.IO.File.Delete(_ServerFile)
                End If

                SharedSession.Session.GlobalUsers.LogOff()

                ' Any text containing "http", in any letter case, counts as an API URL. This
                ' branch keeps the session's current connection string, address and port as the
                ' first three lines and adds the URL as a fourth, which Load reads as HTTP mode.
                If cboServer.Text.ToLower.Contains("http") Then
                    System.IO.File.WriteAllText(_ServerFile, SharedSession.Session.Databases.ConnectionString & vbNewLine & _
                                                         SharedSession.Session.Databases.ServerAddres & vbNewLine & _
                                                         SharedSession.Session.Databases.ServerPort & vbNewLine & _
                                                         cboServer.Text)
                    SharedSession.Session.Databases.ApiUrl = cboServer.Text
                Else
                    System.IO.File.WriteAllText(_ServerFile, "tcp://" & cboServer.Text & ":" & txtPort.Text & "/SyvezaProxyObject" & vbNewLine & _
                                                           cboServer.Text & vbNewLine & _
                                                           txtPort.Text & vbNewLine)
                    SharedSession.Session.Databases.ConnectionString = "tcp://" & cboServer.Text & ":" & txtPort.Text & "/SyvezaProxyObject"
                    SharedSession.Session.Databases.ServerAddres = cboServer.Text
                    ' Testfields has already checked that the port parses as an Integer, so CInt
                    ' receives a numeric string here.
                    SharedSession.Session.Databases.ServerPort = CInt(txtPort.Text)
                    SharedSession.Session.Databases.ApiUrl = ""

                End If

                ' An OK result tells the caller that the server was changed.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            End If
        End If
    End Sub

    Private Sub btnTestServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestServer.Click
        If Not Testfields() Then
            MessageBox.Show("Please type URL for the server eg. https://api.example", "Change server", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return

        Else

            ' The DoEvents calls pump pending messages so the wait cursor is drawn before the
            ' blocking server check starts.
            Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            ' The test writes into the live session settings and puts the previous values back
            ' afterwards.
            Dim previousApiUrl As String = SharedSession.Session.Databases.ApiUrl
            Dim previousConnectionString As String = SharedSession.Session.Databases.ConnectionString
            ' Only the setting for the chosen mode is overridden. The other setting keeps its
            ' current value during the check.
            If cboServer.Text.ToLower.Contains("http") Then

                SharedSession.Session.Databases.ApiUrl = cboServer.Text
            Else
                SharedSession.Session.Databases.ConnectionString = "tcp://" & cboServer.Text & ":" & txtPort.Text & "/SyvezaProxyObject"
            End If
            Try
                If Not SharedSession.Session.Configuration.IsInvoiceServerAlive() Then
                    Cursor = Cursors.Default
                    MessageBox.Show("Could not contact server.", "Change server", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Cursor = Cursors.Default
                    MessageBox.Show("Server was successfully contacted.", "Change server", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch Ex As Exception
                Cursor = Cursors.Default
                MessageBox.Show("Could not contact server: " + Ex.Message, "Change server", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                SharedSession.Session.Databases.ApiUrl = previousApiUrl
                SharedSession.Session.Databases.ConnectionString = previousConnectionString
            End Try
            Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Text containing "http" passes with no further checks. Otherwise both fields must be filled
    ''' and the port must parse as an Integer, so "8085" passes while "80a" or an empty port fails.
    ''' </summary>
    Private Function Testfields() As Boolean
        If cboServer.Text.ToLower.Contains("http") Then

            Return True
        Else
            If cboServer.Text = "" Or txtPort.Text = "" Then
                Return False
            Else
                Dim port As Integer
                If Not Integer.TryParse(txtPort.Text, port) Then
                    Return False
                End If
                Return True
            End If
        End If
    End Function

End Class
