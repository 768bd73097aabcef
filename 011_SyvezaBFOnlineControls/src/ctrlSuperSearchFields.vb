' Stacks one ctrlSuperSearchField per edit field of a named invoice view and keeps the rows in a
' hashtable keyed by column name. VisibleControlsCount is rows added minus rows that hid
' themselves. InvoicefieldControls returns only rows whose IsVisible is true. When a creditor is
' picked in any row, the creditor column mappings copy that creditor's values into the rows for
' the mapped columns.
Imports Syveza.Entities

Public Class ctrlSuperSearchFields

    Public Property VisibleControlsCount As Integer = 0
    Private _Columns As New Hashtable

    Public Sub Initialize(ByVal ViewName As String)
        Dim fields As List(Of InvoiceField) = Session.Invoices.GetInvoiceEditFields(ViewName)
        ' Each new row is docked to the top, and the most recently added top-docked control lands
        ' above the earlier ones, so reversing first keeps the view's field order from top to
        ' bottom.
        fields.Reverse()
        For Each field As InvoiceField In fields
            Dim sc As New ctrlSuperSearchField
            ' Handlers are attached before sc.initialize because an unsupported field raises
            ' HideMe inside it. Such a row is counted down there and counted up below, netting
            ' zero.
            AddHandler sc.onCreditorChanged, AddressOf onCreditorChanged
            AddHandler sc.HideMe, AddressOf onHideMe
            sc.initialize(field)
            ControlPanel.Controls.Add(sc)
            sc.Height = 24
            sc.Dock = DockStyle.Top
            VisibleControlsCount += 1
            ' Hashtable.Add throws if two fields share a column name.
            _Columns.Add(field.ColumnName, sc)
        Next
    End Sub

    Private Sub onCreditorChanged(ByVal c As Entities.Creditor)
        For Each cm As ColumnMapping In Session.Invoices.GetColumnMappings("CRED")
            If _Columns.ContainsKey(cm.DestinationColumn) Then   'Skal kun en fyre ind, hvis de findes
                CType(_Columns(cm.DestinationColumn), ctrlSuperSearchField).SetValue(c.GetProperty(cm.SourceColumn).ToString)
            End If
        Next
    End Sub

    Private Sub onHideMe(ByVal c As Control)
        c.Visible = False
        VisibleControlsCount -= 1
    End Sub

    Public ReadOnly Property InvoicefieldControls() As List(Of ctrlSuperSearchField)
        Get
            Dim retur As New List(Of ctrlSuperSearchField)
            ' Hashtable keys come back in no guaranteed order, so the returned list need not match
            ' the on-screen order.
            For Each k In _Columns.Keys
                Dim c As ctrlSuperSearchField = CType(_Columns(k), ctrlSuperSearchField)
                If c.IsVisible Then
                    retur.Add(c)
                End If
            Next
            Return retur
        End Get
    End Property

End Class
