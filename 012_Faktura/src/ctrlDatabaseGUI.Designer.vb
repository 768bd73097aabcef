<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlDatabaseGUI
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrlDatabaseGUI))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "error.ico")
        Me.ImageList1.Images.SetKeyName(1, "REFBAR.ICO")
        Me.ImageList1.Images.SetKeyName(2, "mynetworkplaces.ico")
        Me.ImageList1.Images.SetKeyName(3, "security.ico")
        Me.ImageList1.Images.SetKeyName(4, "search4doc.ico")
        Me.ImageList1.Images.SetKeyName(5, "textdoc.ico")
        Me.ImageList1.Images.SetKeyName(6, "repair.ico")
        Me.ImageList1.Images.SetKeyName(7, "user.ico")
        Me.ImageList1.Images.SetKeyName(8, "cab.ico")
        Me.ImageList1.Images.SetKeyName(9, "GenericMusicDoc.ico")
        Me.ImageList1.Images.SetKeyName(10, "sound.ico")
        Me.ImageList1.Images.SetKeyName(11, "help.ico")
        Me.ImageList1.Images.SetKeyName(12, "keys.ico")
        Me.ImageList1.Images.SetKeyName(13, "search.ico")
        Me.ImageList1.Images.SetKeyName(14, "homenet.ico")
        Me.ImageList1.Images.SetKeyName(15, "document.ico")
        Me.ImageList1.Images.SetKeyName(16, "mstsc.ico")
        Me.ImageList1.Images.SetKeyName(17, "netfol.ico")
        Me.ImageList1.Images.SetKeyName(18, "users.ico")
        Me.ImageList1.Images.SetKeyName(19, "camera.ico")
        Me.ImageList1.Images.SetKeyName(20, "printer.ico")
        Me.ImageList1.Images.SetKeyName(21, "helpdoc.ico")
        Me.ImageList1.Images.SetKeyName(22, "otheroptions.ico")
        Me.ImageList1.Images.SetKeyName(23, "scanner.ico")
        Me.ImageList1.Images.SetKeyName(24, "warning.ico")
        Me.ImageList1.Images.SetKeyName(25, "mail.ico")
        '
        'ctrlDatabaseGUI
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Ivory
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Name = "ctrlDatabaseGUI"
        Me.Size = New System.Drawing.Size(546, 385)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
