''' <summary>
''' Adds an invoice server (address, port, name, serial number) to invoiceservers.xml.
''' </summary>
Public Class ctrlAddServerItem
    Inherits UserControl

    Public Event onOK()
    Public Event onCancel()

    Friend txtUrl As New TextBox With {.Dock = DockStyle.Fill}
    Friend txtPort As New TextBox With {.Dock = DockStyle.Fill}
    Friend txtName As New TextBox With {.Dock = DockStyle.Fill}
    Friend txtSerial As New TextBox With {.Dock = DockStyle.Fill}
    Friend WithEvents btnOk As New Button With {.Text = "OK", .Anchor = AnchorStyles.Right}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .Anchor = AnchorStyles.Left}

    Public Sub New()
        ' The first column fits the labels and the second takes the remaining width.
        Dim t As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        t.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        t.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        ' Each pair adds its label and then its field, so the panel fills row by row with the
        ' label on the left.
        For Each p In {New KeyValuePair(Of String, Control)("Server", txtUrl), New KeyValuePair(Of String, Control)("Port", txtPort),
                       New KeyValuePair(Of String, Control)("Name", txtName), New KeyValuePair(Of String, Control)("Serial", txtSerial)}
            t.Controls.Add(New Label With {.Text = p.Key, .AutoSize = True, .Anchor = AnchorStyles.Left})
            t.Controls.Add(p.Value)
        Next
        ' The buttons form the last row: OK in the left column, Cancel in the right.
        t.Controls.Add(btnOk)
        t.Controls.Add(btnCancel)
        Controls.Add(t)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim port As Integer
        ' An empty address or a port that is not an integer ends silently. For example, "80" is
        ' accepted and "80a" is not.
        If txtUrl.Text.Trim = "" OrElse Not Integer.TryParse(txtPort.Text, port) Then Exit Sub
        ' A ctrlAddServer that is never shown reads the file, the new server is appended last, and
        ' the whole list is written back.
        Dim list As New ctrlAddServer
        list.LoadServers()
        list.Servers.Add(New Syveza.Entities.Server(txtUrl.Text.Trim, port, txtName.Text.Trim, txtSerial.Text.Trim, Syveza.SharedSession.Session))
        list.SaveServers()
        ' Raised only after the file has been written.
        RaiseEvent onOK()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent onCancel()
    End Sub
End Class
