' Lists step-flow profiles in a searchable grid and reports which one is selected. Initialize must
' run before LoadList, because MakeDS builds the one-table DataSet and BindingSource that the grid
' is bound to. LoadList adds only active, visible profiles. Typing in the search box filters rows
' by name. Entering a row looks up its profile by Id for SelectedProfile, and a double-click is
' passed on as onDGDoubleClick.
Imports SharedSession

Public Class ctrlFlowSelector_DG 

    Private ds As DataSet = Nothing
    Private bs As BindingSource
    Private _Flow As Entities.StepflowProfile = Nothing

    Public Sub Initialize() 
        ' Mono lays a ToolStripTextBox out at its text's width (0 when empty): the designer's width is kept.
        txtSearch.Control.MinimumSize = New Size(250, 0)
        txtSearch.Control.MaximumSize = txtSearch.Control.MinimumSize
        SetCaptions()
        MakeDS()
    End Sub
    Public ReadOnly Property SelectedProfile() As Entities.StepflowProfile
        Get
            Return _Flow
        End Get
    End Property

    Public Sub LoadList(ByVal List As List(Of Entities.StepflowProfile))
        For Each _flowprofile As Entities.StepflowProfile In List
            If _flowprofile.Active AndAlso _flowprofile.Visible Then
                With ds.Tables(0)
                    Dim dRow = .Rows.Add()
                    dRow("Id") = _flowprofile.Id
                    dRow("Name") = _flowprofile.Name
                End With
            End If
        Next
        ' Column 0 holds the Id Guid; it is hidden from the user but dg_RowEnter still reads it.
        dg.Columns(0).Visible = False
        dg.Columns(1).HeaderText = Session.Translate.GetText("NAME")
    End Sub

    Private Sub MakeDS()
        ds = New DataSet
        bs = New BindingSource()
        With ds.Tables.Add()
            .Columns.Add("Id", GetType(Guid))
            .Columns.Add("Name", GetType(String))
        End With
        bs.DataSource = ds.Tables(0)
        dg.DataSource = bs
    End Sub

    Private Sub SetCaptions()
        lblSearch.Text = Session.Translate.GetText("SEARCH")
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        ' Escapes the text for a DataView LIKE filter: quotes are doubled and wildcards bracketed
        ' so they match literally, e.g. "50%" becomes "50[%]". "[" is replaced first so the
        ' brackets added later are not escaped again.
        Dim searchText As String = txtSearch.Text.Trim.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
        ' An empty search gives "Name like '%%'", which matches every row with a name.
        bs.Filter = "Name like '%" & searchText & "%'"
    End Sub

    Private Sub btnClearSearch_Click(sender As Object, e As EventArgs) Handles btnClearSearch.Click
        bs.Filter = String.Empty
        txtSearch.Text = ""
    End Sub

    Public Event onDGDoubleClick()
    Private Sub dg_DoubleClick(sender As Object, e As EventArgs) Handles dg.DoubleClick
        RaiseEvent onDGDoubleClick()
    End Sub

    Private Sub dg_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dg.RowEnter
        Try
            ' Any failure here, such as an empty cell or a bad index, leaves SelectedProfile as
            ' Nothing.
            Dim dflow As Guid = dg.Rows(e.RowIndex).Cells(0).Value
            _Flow = Session.Flow.GetStepFlowprofileById(dflow)
        Catch ex As Exception
            _Flow = Nothing
        End Try
    End Sub
End Class
