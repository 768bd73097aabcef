' A search popup that loads a named list view into a grid, narrows it as the user types and hands
' back the chosen row's values under target column names. Initialize must run first: it binds the
' grid through the binding source bs, parses the return-column mapping into _ReturnFields and
' seeds the search box, whose TextChanged handler builds the row filter. Enter in the grid or box,
' or a double-click, raises onSelected. The host then reads SelectedValue, which takes values from
' bs.Current; BeforeRowActivate keeps that row in step with the grid.
Imports Syveza.Entities

Public Class ctrlSearchView

    Public Event onSelected()
    Dim ds As DataSet = Nothing

    Dim _Field As InvoiceField = Nothing

    Dim _ReturnFields As New List(Of SearchListReturnColumn)

    Public Sub Initialize(ByRef f As InvoiceField, ByVal searchText As String)
        Try


            _Field = f


            ds = Syveza.SharedSession.Session.Invoices.GetListView(f.SearchListName)
            bs.DataSource = ds.Tables(0)
            dg.DataSource = bs

            ' The mapping is a comma list of to=from pairs, so "CustNo=Id,Name=Navn" gives two
            ' entries that copy grid column Id into CustNo and Navn into Name; a pair without "="
            ' throws on arrField(1) and lands in the Catch below.
            Dim arrReturnfields() As String = f.SearchListReturnColumn.Split(",")
            For Each sField As String In arrReturnfields
                Dim arrField() As String = sField.Split("=")

                Dim nC As New SearchListReturnColumn
                nC.FromColumnName = arrField(1)
                nC.toColumnName = arrField(0)

                _ReturnFields.Add(nC)
            Next

            TextBox1.Text = searchText
            ' Puts the caret after the seeded text so further typing extends it.
            TextBox1.Select(TextBox1.Text.Length, 0)


            ' Cells can be activated but not edited, and a click selects the whole row.
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In dg.DisplayLayout.Bands(0).Columns
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            Next

            dg.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            dg.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Catch ex As Exception
            MessageBox.Show("Kunne ikke åbne listen (" & f.SearchListName & "). " & vbCrLf & ex.Message, "åbn søgeliste", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub dg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dg.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marks Enter as handled so the grid does no further key processing of its own.
            e.SuppressKeyPress = True
            RaiseEvent onSelected()
        End If
    End Sub

    ''' <summary>
    ''' Fills Value on each mapped column from bs.Current, looked up by its grid column name, and
    ''' returns them in mapping order. A current row is needed; HasSelectedItems reports whether
    ''' there is one.
    ''' </summary>
    Public ReadOnly Property SelectedValue As List(Of SearchListReturnColumn)
        Get
            Dim nL As New List(Of SearchListReturnColumn)

            Dim arrFields As DataRowView = bs.Current


            For Each field As SearchListReturnColumn In _ReturnFields
                field.Value = arrFields(field.FromColumnName)
                nL.Add(field)
            Next

            Return nL

        End Get
    End Property

    Public ReadOnly Property HasSelectedItems As Boolean
        Get
            ' Current is Nothing when the list is empty or the filter leaves no rows.
            If bs.Current Is Nothing Then
                Return False
            End If

            Return True
        End Get
    End Property

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter only selects while a row is available; otherwise the key is left to the text box.
        If e.KeyCode = Keys.Enter And HasSelectedItems Then
            e.SuppressKeyPress = True
            RaiseEvent onSelected()
        End If

        ' Down arrow moves focus into the grid so the user can pick a row with the arrow keys.
        If e.KeyCode = Keys.Down Then
            dg.Select()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim filterCriteria As String = String.Empty
        ' A star or percent sign at either end stays a wildcard; one inside the text is matched
        ' literally.
        Dim lead As String = If(TextBox1.Text.TrimStart("*"c, "%"c).Length < TextBox1.Text.Length, "%", "")
        Dim typed As String = TextBox1.Text.Trim("*"c, "%"c)

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In dg.DisplayLayout.Bands(0).Columns
            If filterCriteria <> String.Empty Then
                filterCriteria = filterCriteria & " or "
            End If

            ' Every column is read as text and becomes a prefix match joined with "or", with
            ' wildcard characters bracketed and quotes doubled for the row filter. Typing O'B gives
            ' "Convert([Col], 'System.String') like 'O''B%'", typing *B "... like '%B%'".
            filterCriteria = filterCriteria & "Convert([" & col.Key & "], 'System.String') like '" & lead & EscapeLikeValue(typed).Replace("'", "''") & "%'"
        Next

        ' The filter is rebuilt from scratch on every change, so it always reflects the whole
        ' current text.
        bs.Filter = filterCriteria
    End Sub

    ''' <summary>
    ''' Wraps each row-filter wildcard and bracket in brackets so it matches literally, e.g. a%b
    ''' becomes a[%]b.
    ''' </summary>
    Private Function EscapeLikeValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In value
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Moves bs to the activated grid row so SelectedValue reads that row; ListIndex is the row's
    ''' index in the list bound through bs.
    ''' </summary>
    Private Sub dg_BeforeRowActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles dg.BeforeRowActivate
        Try
            bs.Position = e.Row.ListIndex
        Catch ex As Exception
            MsgBox("Not Row:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click selects just as Enter does.
    ''' </summary>
    Private Sub dg_DoubleClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles dg.DoubleClickCell
        RaiseEvent onSelected()
    End Sub
End Class
