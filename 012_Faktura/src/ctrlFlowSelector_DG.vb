' Lists the active, visible stepflow profiles in a grid, lets the user filter them by name, and
' exposes the profile of the current row. Initialize must run before LoadList or the search
' handlers, because MakeDS builds the table and binding source they use. Double-clicking raises
' onDGDoubleClick so the host can read SelectedProfile.
Imports System.Windows.Forms
Imports Syveza.SharedSession

Public Class ctrlFlowSelector_DG
    Dim ds As DataSet = Nothing
    Dim bs As BindingSource
    Private _Flow As Syveza.Entities.StepflowProfile = Nothing

    Public Event onDGDoubleClick()

    Sub Initialize()
        Call SetCaptions()
        Call MakeDS()
    End Sub

    ReadOnly Property SelectedProfile() As Syveza.Entities.StepflowProfile
        Get
            Return _Flow
        End Get
    End Property

    Sub LoadList(ByVal List As List(Of Syveza.Entities.StepflowProfile))
        For Each flow In List
            If flow.Active = True AndAlso flow.Visible = True Then
                ' Only Id and Name are stored here; the full profile is fetched again by Id when a
                ' row is entered.
                ds.Tables(0).Rows.Add(flow.Id, flow.Name)
            End If
        Next
        ' Column 0 holds the Id Guid. It is hidden but still read by dg_RowEnter.
        dg.Columns(0).Visible = False
        dg.Columns(1).HeaderText = Session.Translate.GetText("NAME")
    End Sub

    Private Sub MakeDS()
        ds = New DataSet
        bs = New BindingSource
        Dim table As DataTable = ds.Tables.Add()
        table.Columns.Add("Id", GetType(Guid))
        table.Columns.Add("Name", GetType(String))
        bs.DataSource = table
        dg.DataSource = bs
    End Sub

    Private Sub SetCaptions()
        lblSearch.Text = Session.Translate.GetText("SEARCH")
    End Sub

    Private Sub btnClearSearch_Click(sender As Object, e As EventArgs) Handles btnClearSearch.Click
        bs.Filter = String.Empty
        txtSearch.Text = ""
    End Sub

    Private Sub dg_DoubleClick(sender As Object, e As EventArgs) Handles dg.DoubleClick
        RaiseEvent onDGDoubleClick()
    End Sub

    Private Sub dg_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dg.RowEnter
        Try
            Dim Id As Guid = CType(dg.Rows(e.RowIndex).Cells(0).Value, Guid)
            _Flow = Session.Flow.GetStepFlowprofileById(Id)
        Catch ex As Exception
            _Flow = Nothing
        End Try
    End Sub

    Private Sub TxtSearch_Click(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        ' Typing "a%b" yields Name like '%a[%]b%', which matches a literal percent sign.
        bs.Filter = "Name like '%" & EscapeLikeValue(txtSearch.Text.Trim) & "%'"
    End Sub

    Private Shared Function EscapeLikeValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In value
            Select Case ch
                Case "'"c
                    sb.Append("''")
                ' In a LIKE pattern, brackets make wildcard characters literal, while quotes are
                ' escaped by doubling them.
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(ch).Append("]")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function
End Class
