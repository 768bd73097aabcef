' Chooses the invoice server the session works against. On load, a missing invoiceservers.xml in
' the user's local app data folder counts as a first run and opens the add-server dialog;
' otherwise the saved list is loaded into ctrlServer. Choosing a server switches the session's
' current server, checks that it responds and restores the previous server if not. On success it
' writes the choice to defaultserver.xml and closes with OK. Cancel exits the whole application
' unless Initialize(False) was called before the form was shown.
Imports Syveza.Entities
Imports Syveza.SharedSession
Imports System.IO.Path
Imports System.IO.File
Imports System.Data.DataSet
Imports System.Data.DataTable
Imports System.Data.DataRow

''' <summary>
''' Form for selecting invoice server before working.
''' </summary>
''' <remarks></remarks>
Public Class frmSelectServer
    ''' <summary>
    ''' Set only when the server list file is missing at load, so AddServer then applies the first
    ''' listed server without waiting for OK.
    ''' </summary>
    Private _FirstLoad As Boolean = False
    ''' <summary>
    ''' Defaults to True, so cancelling ends the application unless Initialize changed it before
    ''' loading.
    ''' </summary>
    Private _EndOnCancel As Boolean = True

    Public Sub Initialize(EndOnCancel As Boolean)
        _EndOnCancel = EndOnCancel
    End Sub

    Private Sub frmSelectServer_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.Escape) Then Me.Close()

        If (e.KeyCode = Keys.F1) Then Session.AppHelp.Displayhelp(Me.Name)
    End Sub

    Private Sub frmSelectServer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'If the file does not exists, means user is new
        If Not Exists(Combine(Session.Documents.LocalUserAppDataPath, "invoiceservers.xml")) Then
            _FirstLoad = True
            AddServer()
        Else
            LoadServers()
        End If
    End Sub

    Private Sub AddServer()
        Using f As New frmAddServerItem()
            f.ShowDialog(Me)
        End Using
        ' The list is reloaded whatever the add dialog returned, so a newly added server shows up;
        ' if no servers exist afterwards, nothing is selected and the dialog stays open.
        LoadServers()

        If _FirstLoad Then
            If ctrlServer.Servers.Count > 0 Then
                SetServer(ctrlServer.Servers(0))
            End If
        End If
    End Sub

    Private Sub LoadServers()
        ctrlServer.LoadServers()
    End Sub

    Private Sub ctrlServer_onCancel() Handles ctrlServer.onCancel
        If _EndOnCancel Then
            ' Application.Exit ends the whole program, not only this dialog.
            Application.Exit()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub ctrlServer_onOk() Handles ctrlServer.onOk
        Try
            ' SetServer catches its own exceptions and ignores Nothing, so this catch mainly
            ' covers reading SelectedServer.
            SetServer(ctrlServer.SelectedServer)
        Catch ex As Exception
            MessageBox.Show("Error: ctrlServer_onOk(): " & ex.Message)
        End Try
    End Sub

    Private Sub SetServer(Server As Server)
        Try
            ' A Nothing selection leaves the dialog open with no message.
            If Server Is Nothing Then Exit Sub

            ' The alive check runs after this switch; if it fails, the previous server is made current
            ' again and the dialog stays open.
            Dim PreviousServer As Server = Session.Invoices.CurrentServer
            Session.Invoices.CurrentServer = Server 'Change current server.
            If Not Session.Configuration.IsInvoiceServerAlive() Then
                Session.Invoices.CurrentServer = PreviousServer
                MessageBox.Show("Server cannot be contacted", "connect to server", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' DialogResult is set before saving, so the caller still gets OK even if writing the
            ' default file fails and only shows an error.
            Me.DialogResult = DialogResult.OK
            SaveAsDefaultServer(Server)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("An error occured while executing 'SetServer()': " & ex.Message)
        End Try
    End Sub

    Private Sub SaveAsDefaultServer(Server As Server)
        Try
            ' Deleting first means the written file holds only this single row.
            If Exists(Combine(Session.Documents.LocalUserAppDataPath, "defaultserver.xml")) Then
                IO.File.Delete(Combine(Session.Documents.LocalUserAppDataPath, "defaultserver.xml"))
            End If

            ' Whatever reads this file must use the table name DefaultServer and the url, port,
            ' serial and name columns written below.
            Dim ds As New DataSet
            ds.Tables.Add("DefaultServer")
            ds.Tables("DefaultServer").Columns.Add("url")
            ds.Tables("DefaultServer").Columns.Add("port")
            ds.Tables("DefaultServer").Columns.Add("serial")
            ds.Tables("DefaultServer").Columns.Add("name")
            Dim r As DataRow = ds.Tables("DefaultServer").Rows.Add()
            r("url") = Server.ServerURL
            r("port") = Server.ServerPort
            r("serial") = Server.SerialNumber
            r("name") = Server.Displayname
            ds.WriteXml(Combine(Session.Documents.LocalUserAppDataPath, "defaultserver.xml"))
        Catch ex As Exception
            MessageBox.Show("An error occured while executing 'SaveAsDefaultServer': " & ex.Message)
        End Try
    End Sub

    Private Sub ctrlServer_Load(sender As Object, e As EventArgs) Handles ctrlServer.Load

    End Sub
End Class
