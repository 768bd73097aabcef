''' <summary>
''' Shows the session's creditors in a grid with only the number and name columns visible, filters
''' them by substring, and raises onCreditorSelected when Enter is pressed. The event carries the
''' creditor entity found by the current row's Id. Initialize binds the BindingSource that SetFilter
''' and SelectRow both use.
''' </summary>
Public Class ctrlCreditorSearchMini
    Public Event onCreditorSelected(Creditor As Entities.Creditor)
    Private bs As New BindingSource
    Public Sub Initialize()
        Try
            bs.DataSource = SharedSession.Session.Creditors.ItemsAsDataset(False).Tables(0)
            dg.DataSource = bs
            ' Hide every column so only the two shown again below appear.
            For Each col As DataGridViewColumn In dg.Columns
                col.Visible = False
            Next

            dg.Columns("Creditornumber").Visible = True
            dg.Columns("Name").Visible = True
            dg.Columns("Name").HeaderText = SharedSession.Session.Translate.GetText("NAME")
            dg.Columns("Creditornumber").HeaderText = SharedSession.Session.Translate.GetText("Creditornumber")
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlCreditorSearchMini():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub SetFilter(searchString As String)
        ' Remove wildcard and quote characters so the text cannot alter the LIKE pattern or close
        ' the quoted literal; for example, "ab*'c" becomes "abc".
        searchString = searchString.Replace("%", "")
        searchString = searchString.Replace("*", "")
        searchString = searchString.Trim
        searchString = searchString.Replace("""", "") 'Remove "
        searchString = searchString.Replace("'", "") 'Remove '
        If searchString.Trim = "" Then
            bs.Filter = ""
        Else
            Dim f As String = String.Empty
            f = "Creditornumber like '%" & searchString & "%' or Name like '%" & searchString & "%'"

            Try
                ' An invalid expression falls back to showing all rows.
                bs.Filter = f
            Catch ex As Exception
                bs.Filter = ""
            End Try
        End If
    End Sub

    Private Sub dg_KeyDown(sender As Object, e As KeyEventArgs) Handles dg.KeyDown
        If e.KeyCode = Keys.Enter Then
            SelectRow()
        End If
    End Sub

    Private Sub SelectRow()
        If dg.SelectedCells.Count = 0 Then Exit Sub
        If bs.DataSource Is Nothing Then Exit Sub
        Dim Id As Guid = Guid.Empty
        ' bs.Current follows the grid's current row.
        Dim r As DataRow = CType(bs.Current, DataRowView).Row
        Id = CType(r.Item("Id"), System.Guid)
        Dim c As Entities.Creditor = SharedSession.Session.Creditors.Item(Id, False)
        ' Raise the event only when the Id lookup finds a creditor.
        If Not c Is Nothing Then
            RaiseEvent onCreditorSelected(c)
        End If
    End Sub
End Class
