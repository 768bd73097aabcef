''' <summary>
''' Test window for the creditors' customer-defined fields (001 CtrlVendorCustomFields).
''' </summary>
Public Class CustomFieldTest
    Inherits Form

    Friend WithEvents ct As New SyveZa.BatchFlow4.Controls.VendorCustomFields.CtrlVendorCustomFields With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Custom fields"
        Size = New Size(500, 400)
        Controls.Add(ct)
    End Sub

    Public Sub Initialize()
        ct.Initialize()
    End Sub
End Class
