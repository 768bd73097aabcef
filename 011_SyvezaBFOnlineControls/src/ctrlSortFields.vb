''' <summary>
''' Lets the user reorder a profile's edit columns and store that order. Initialize loads the
''' columns through a stored procedure and keeps each DataRow in its list item's Tag. F5 and F6 move
''' the selected item, undo reloads from the database, and Save writes every item's position and
''' then raises onSave. Initialize must run first, because undo needs the profile name it keeps and
''' Save needs the Tag rows it sets.
''' </summary>
Public Class ctrlSortFields
    ''' <summary>
    ''' Keeps the profile name from Initialize so undo can reload the same list.
    ''' </summary>
    Dim _Profilename As String = String.Empty
    Dim _OrderChanged As Boolean = False

    Public Event onSave()


    Public Sub Initialize(ProfileName As String)
        _Profilename = ProfileName
        lw.Items.Clear()

        lw.Columns(0).Text = SharedSession.Session.Translate.GetText("FIELDS")
        lblHelp.Text = SharedSession.Session.Translate.GetText("HELP_UPDOWN")
        btnSave.Text = SharedSession.Session.Translate.GetText("SAVE")
        btnundo.Text = SharedSession.Session.Translate.GetText("UNDO")
        lw.Items.Clear()

        Dim params(0) As SqlClient.SqlParameter
        params(0) = New SqlClient.SqlParameter
        params(0).DbType = DbType.String
        params(0).ParameterName = "@Profile"
        params(0).Value = ProfileName

        Dim ds As DataSet = SharedSession.Session.Invoices.ExecuteSp("p_GetEditcolumnNamesSortList", params)

        If Not ds Is Nothing Then
            ' Only the first result table is read. Each columnname becomes a list entry, and its
            ' whole row rides along in Tag so Save can later read the id.
            For Each row As DataRow In ds.Tables(0).Rows
                Dim li As ListViewItem = lw.Items.Add(row("columnname").ToString)
                li.Tag = row
            Next
        End If

    End Sub

    ''' <summary>
    ''' F5 moves the selected item one place up and F6 one place down; all other keys are ignored.
    ''' </summary>
    Private Sub lw_KeyDown(sender As Object, e As KeyEventArgs) Handles lw.KeyDown
        If e.KeyCode = Keys.F5 Then
            MoveUp()
        End If
        If e.KeyCode = Keys.F6 Then
            MoveDown()
        End If
    End Sub

    Private Sub MoveDown()
        Try

            ' The last item cannot go lower. With nothing selected, indexing SelectedItems throws
            ' and the empty Catch leaves the list as it was.
            If lw.SelectedItems(0).Index = lw.Items.Count - 1 Then
                Exit Sub
            End If

            Dim newindex As Integer = lw.SelectedItems(0).Index
            Dim SelectedItem As ListViewItem = lw.SelectedItems(0).Clone
            lw.SelectedItems(0).Remove()
            ' Removing the item first shifts later items up. For example, an item at index 2 of
            ' five is removed, its lower neighbour moves to 2, and the copy inserted at 3 lands
            ' just below it.
            Dim newitem As ListViewItem = lw.Items.Insert(newindex + 1, SelectedItem)
            lw.SelectedItems.Clear()
            newitem.Selected = True
            _OrderChanged = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MoveUp()
        Try

            If lw.SelectedItems(0).Index = 0 Then
                Exit Sub
            End If

            Dim newindex As Integer = lw.SelectedItems(0).Index
            Dim SelectedItem As ListViewItem = lw.SelectedItems(0).Clone
            lw.SelectedItems(0).Remove()
            ' An item removed from index 3 is reinserted at 2, ahead of the item that was above
            ' it.
            Dim newitem As ListViewItem = lw.Items.Insert(newindex - 1, SelectedItem)
            lw.SelectedItems.Clear()
            newitem.Selected = True
            _OrderChanged = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles btnundo.Click
        ' Undo drops unsaved moves by reloading the stored order.
        Initialize(_Profilename)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim i As Integer
        ' Sort order is the zero-based list position, so the top item gets 0. Save makes one
        ' procedure call per item and raises onSave once, after all of them.
        For i = 0 To lw.Items.Count - 1
            Dim lwa As ListViewItem = lw.Items(i)
            Dim _row As DataRow = lwa.Tag
            Dim Id As Guid = _row("id")
            SaveColumn(Id, i)
        Next
        RaiseEvent onSave()
    End Sub

    Private Sub SaveColumn(Id As Guid, SortOrder As Integer)
        Dim params(1) As SqlClient.SqlParameter
        params(0) = New SqlClient.SqlParameter
        params(0).DbType = DbType.Guid
        params(0).ParameterName = "@Id"
        params(0).Value = Id

        params(1) = New SqlClient.SqlParameter
        params(1).DbType = DbType.Int32
        params(1).ParameterName = "@SortOrder"
        params(1).Value = SortOrder

        SharedSession.Session.Invoices.ExecuteSp("p_SaveEditColumnSortOrder", params)

    End Sub
End Class
