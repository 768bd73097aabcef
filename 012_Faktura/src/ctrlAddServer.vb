Imports System.IO

''' <summary>
''' The invoice servers kept in invoiceservers.xml in the user's data folder: pick one (OK), add one
''' or remove one.
''' </summary>
Public Class ctrlAddServer
    Inherits UserControl

    Public Event onOk()
    Public Event onCancel()

    ''' <summary>
    ''' The ListBox is bound to this list. LoadServers refills it from the file and SaveServers
    ''' writes it back.
    ''' </summary>
    Public Servers As New List(Of Syveza.Entities.Server)

    Friend WithEvents lst As New ListBox With {.Dock = DockStyle.Fill}
    Friend WithEvents btnOk As New Button With {.Text = "OK", .Dock = DockStyle.Right}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Dock = DockStyle.Right}
    Friend WithEvents btnAdd As New Button With {.Text = "Add", .Dock = DockStyle.Left}
    Friend WithEvents btnRemove As New Button With {.Text = "Remove", .Dock = DockStyle.Left}

    Public Sub New()
        Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 28}
        buttons.Controls.AddRange({btnOk, btnCancel, btnRemove, btnAdd})
        Controls.Add(lst)
        Controls.Add(buttons)
    End Sub

    ''' <summary>The file the servers are kept in.</summary>
    Public Shared ReadOnly Property ServerFile As String
        Get
            Return Path.Combine(Syveza.SharedSession.Session.Documents.LocalUserAppDataPath, "invoiceservers.xml")
        End Get
    End Property

    Public ReadOnly Property SelectedServer As Syveza.Entities.Server
        Get
            ' Nothing when no row is selected.
            Return CType(lst.SelectedItem, Syveza.Entities.Server)
        End Get
    End Property

    Public Sub LoadServers()
        Servers.Clear()
        If File.Exists(ServerFile) Then
            Dim ds As New DataSet
            ' ReadXml infers the table from the file. Each row of the first table must have url,
            ' port, name and serial columns.
            ds.ReadXml(ServerFile)
            If ds.Tables.Count > 0 Then
                For Each r As DataRow In ds.Tables(0).Rows
                    ' Val reads the leading number of the port text, so "8080" gives 8080 and
                    ' non-numeric text gives 0.
                    Servers.Add(New Syveza.Entities.Server(r("url").ToString, CInt(Val(r("port").ToString)), r("name").ToString, r("serial").ToString, Syveza.SharedSession.Session))
                Next
            End If
        End If
        ' Setting Nothing first forces the ListBox to rebind; assigning the same list instance
        ' again would not refresh the items.
        lst.DataSource = Nothing
        lst.DataSource = Servers
    End Sub

    ''' <summary>Writes the list back to the file, one row (url, port, serial, name) per server.</summary>
    Public Sub SaveServers()
        ' The names give a Servers root element with one Server element per row. The column names
        ' match what LoadServers reads.
        Dim ds As New DataSet("Servers")
        Dim t As DataTable = ds.Tables.Add("Server")
        For Each c In {"url", "port", "serial", "name"}
            t.Columns.Add(c)
        Next
        For Each s In Servers
            t.Rows.Add(s.ServerURL, s.ServerPort.ToString, s.SerialNumber, s.Displayname)
        Next
        ' WriteXml replaces the whole file with the current list.
        ds.WriteXml(ServerFile)
    End Sub

    ''' <summary>
    ''' Also handles a double click on the list; with nothing selected neither raises onOk.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click, lst.DoubleClick
        If SelectedServer IsNot Nothing Then RaiseEvent onOk()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Using f As New frmAddServerItem
            f.ShowDialog(Me)
        End Using
        ' The list is reread from the file whatever the dialog returned, so a server added there
        ' shows up.
        LoadServers()
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If SelectedServer Is Nothing Then Exit Sub
        ' Removes the entry from the list, writes the file, then rereads it so the list mirrors
        ' the file.
        Servers.Remove(SelectedServer)
        SaveServers()
        LoadServers()
    End Sub
End Class
