''' <summary>
''' Shows one DataRow as a vertical property grid with one line per source column. Initialize stores
''' the row, a second reference to it for undo and a translation profile, then calls DisplayRow,
''' which fills the grid with translated captions and string values. Undo reassigns the row from
''' that second reference and rebuilds the grid.
''' </summary>
Public Class ctrlEditRow
    Private _Row As DataRow = Nothing
    Private _OriginalRow As DataRow = Nothing
    Private _TranslateProfile As String = String.Empty
    Private ds As DataSet = Nothing

    Public Sub Initialize(ByVal RowItem As DataRow, ByVal Translationprofile As String)
        _Row = RowItem
        _OriginalRow = RowItem
        _TranslateProfile = Translationprofile
        DisplayRow()
    End Sub

    Public ReadOnly Property Row As DataRow
        Get
            Return _Row
        End Get
    End Property

    Private Sub DisplayRow()
        ' Podaci
        ds = New DataSet
        ' Each call builds a new DataSet and table, so calling DisplayRow again replaces the grid
        ' contents instead of adding to them.
        Dim t As DataTable = ds.Tables.Add
        t.Columns.Add("ColumnName", GetType(String))
        t.Columns.Add("Caption", GetType(String))
        t.Columns.Add("Value", GetType(String))

        ' Display row properties in grid
        dg.DataSource = t
        ' The grid is already bound to the three-column table, so grid columns 0 to 2 exist for
        ' the indexing below.
        For Each c As DataColumn In _Row.Table.Columns
            Dim r As DataRow = t.Rows.Add()
            r(0) = c.ColumnName
            ' The column name is also passed as the third argument to GetColumnText.
            r(1) = Syveza.SharedSession.Session.Translate.GetColumnText(_TranslateProfile, c.ColumnName, c.ColumnName)
            r(2) = _Row.Item(c.ColumnName).ToString        ' Da bi prikazalo vrijednosti koje jesu datumi
        Next

        ' The hidden column keeps each line's source column name.
        dg.Columns(0).Visible = False
        dg.Columns(1).ReadOnly = True
        dg.Columns(1).FillWeight = 25
        dg.Columns(1).HeaderText = Syveza.SharedSession.Session.Translate.GetText("PROPERTY")
        dg.Columns(2).HeaderText = Syveza.SharedSession.Session.Translate.GetText("VALUE")

        '*********************************************************************
        ' * Configure grid control
        ' *********************************************************************
        Dim f As Font = New Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        dg.Columns.Item(1).DefaultCellStyle.Font = f
        ' The Value column is selected only when the grid uses a column-based selection mode.
        If dg.SelectionMode = DataGridViewSelectionMode.FullColumnSelect OrElse dg.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect Then dg.Columns.Item(2).Selected = True
    End Sub

    Private Function ValidateData() As Boolean

    End Function

    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        _Row = _OriginalRow
        DisplayRow()
    End Sub
End Class
