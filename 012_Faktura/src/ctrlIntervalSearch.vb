''' <summary>
''' Two search fields of the same column, for a from and a to value.
''' </summary>
Public Class ctrlIntervalSearch
    Inherits UserControl

    ' Each field is as high as its editor once Init has set it, as ctrlSearchFields lays its fields out.
    Friend fldFrom As New ctrlSearchField With {.Dock = DockStyle.Top, .Height = 0}
    Friend fldTo As New ctrlSearchField With {.Dock = DockStyle.Top, .Height = 0}

    Public Sub New()
        Controls.Add(fldTo)
        Controls.Add(fldFrom)
    End Sub

    ''' <summary>
    ''' Value, when given, is the from value to start with.
    ''' </summary>
    Public Sub Init(ByVal Field As Syveza.Entities.InvoiceField, ByVal Caption As String, ByVal Value As Object)
        fldFrom.SetField(Field, False)
        fldTo.SetField(Field, False)
        fldFrom.Height = fldFrom.ControlHeight
        fldTo.Height = fldTo.ControlHeight
        fldFrom.Caption = Syveza.SharedSession.Session.Translate.GetText("FROM")
        fldTo.Caption = Syveza.SharedSession.Session.Translate.GetText("TO")
        If Value IsNot Nothing Then fldFrom.Value = Value
    End Sub
End Class
