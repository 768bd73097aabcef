''' <summary>
''' Lays out the screens of this part that have no designer file: one row per field, its translated
''' caption on the left and the control on the right, with the buttons in a row at the bottom.
''' </summary>
Friend Module FieldTable
    Friend Function Build(ParamArray Rows() As (Caption As String, Field As Control)) As TableLayoutPanel
        Dim table As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True}
        table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For Each row In Rows
            table.Controls.Add(New Label With {.Text = Session.Translate.GetText(row.Caption), .AutoSize = True, .Anchor = AnchorStyles.Left})
            row.Field.Dock = DockStyle.Fill
            table.Controls.Add(row.Field)
        Next
        Return table
    End Function

    Friend Function ButtonRow(ParamArray Buttons() As (Caption As String, Click As Action)) As FlowLayoutPanel
        Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        For Each b In Buttons
            Dim button As New Button With {.Text = Session.Translate.GetText(b.Caption), .AutoSize = True}
            Dim click As Action = b.Click
            AddHandler button.Click, Sub() click()
            panel.Controls.Add(button)
        Next
        Return panel
    End Function
End Module
