' Fills panel1 with a 64x64 picture box for each PNG file in the icons folder under the
' application's startup path. A single click selects one icon, giving it a border and recording
' its path in ImagePath. A double click records the path and raises ImgDoubleClick. Hovering over
' an icon shows a readable form of its file name. Call initialize before use; until an icon is
' clicked, ImagePath stays empty.
Imports System.IO

Public Class ctrlSelectIcon
    Public Delegate Sub ImgDoubleClickEventHandler()
    Public Event ImgDoubleClick As ImgDoubleClickEventHandler
    Private _ImagePath As String = String.Empty
    Private _SelectedImage As PictureBox = Nothing

    Public ReadOnly Property ImagePath As String
        Get
            Return _ImagePath
        End Get
    End Property

    Public Sub initialize()
        ' Directory.GetFiles throws if the icons folder does not exist, and nothing here catches
        ' that.
        Dim MyFiles() As String = Directory.GetFiles(Application.StartupPath & "\icons")
        For Each img As String In MyFiles
            ' The extension check ignores case, so ".PNG" files are also loaded; all other files
            ' are skipped.
            If img.ToLower.EndsWith(".png") Then
                Dim p As New PictureBox
                p.Cursor = Cursors.Hand
                AddHandler p.Click, AddressOf ImageClick
                AddHandler p.DoubleClick, AddressOf ImageDoubleClick
                AddHandler p.MouseEnter, AddressOf imgmouseover
                p.Width = 64
                p.Height = 64
                p.SizeMode = PictureBoxSizeMode.CenterImage
                ' The tag holds the full file path, which every handler below reads back.
                p.Tag = img
                p.Image = System.Drawing.Image.FromFile(img)
                panel1.Controls.Add(p)
            End If
        Next
    End Sub

    Private Sub imgmouseover(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Any failure is swallowed, so a bad name never interrupts hovering; the label then keeps
        ' its previous text.
        Try
            Dim img As PictureBox = DirectCast(Sender, PictureBox)
            Dim f As New FileInfo(img.Tag.ToString)
            lblFilename.Text = PreFilename(f.Name)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Turns a file name into a caption, for example "my_icon.png" becomes "my icon" and then "My
    ''' icon". A name that is empty after stripping ".png" makes Substring throw, which the hover
    ''' handler catches.
    ''' </summary>
    Private Function PreFilename(ByVal f As String) As String
        Dim s As String
        If f.ToLower.EndsWith(".png") Then f = f.Substring(0, f.Length - 4)
        f = f.Replace("_", " ")
        s = f.Substring(0, 1)
        f = f.Substring(1, f.Length - 1)
        f = s.ToUpper & f

        Return f
    End Function

    Private Sub ImageClick(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' The previous box loses its border first, so at most one icon shows as selected.
        If _SelectedImage IsNot Nothing Then _SelectedImage.BorderStyle = BorderStyle.None
        _ImagePath = DirectCast(Sender, PictureBox).Tag.ToString
        _SelectedImage = DirectCast(Sender, PictureBox)
        _SelectedImage.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub ImageDoubleClick(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        _ImagePath = DirectCast(Sender, PictureBox).Tag.ToString
        RaiseEvent ImgDoubleClick()
    End Sub

    ''' <summary>
    ''' Selecting the panel when the mouse enters gives it focus, so it receives keyboard and
    ''' mouse-wheel input.
    ''' </summary>
    Private Sub panel1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles panel1.MouseEnter
        panel1.Select()
    End Sub
End Class
