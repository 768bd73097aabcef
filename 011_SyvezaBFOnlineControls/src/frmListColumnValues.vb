''' <summary>
''' A modal dialog runs a lookup SQL query for a list column and lets the user pick one value from
''' the result, which is read back through SelectedValue. Initialize restores the user's saved
''' search mode for that column (name, description or both). It labels the radio buttons from the
''' first two result column names, then hands the column, query, mode and data to the list control.
''' The radio handlers save a new mode and redirect the list's search, but only once Initialize has
''' set isInit. Picking a value in the list closes with OK, exactly as the OK button does.
''' </summary>
Public Class frmListColumnValues
    ''' <summary>
    ''' These values are stored as the per-column search setting; Initialize compares the stored
    ''' value against the strings "0" and "1".
    ''' </summary>
    Private Enum EnumSortOnColumn As Integer
        name = 0
        description = 1
        both = 2
    End Enum

#Region "controls"
    Private Sub btnCancel_Click(ByVal Sender As System.Object, ByVal Argument As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal Sender As System.Object, ByVal Argument As System.EventArgs) Handles btnOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any value change in the list accepts the dialog immediately, so a single pick closes it.
    ''' </summary>
    Private Sub ctList_onValueChanged() Handles ctList.onValueChanged
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmListColumnValues_KeyDown(ByVal Sender As Object, ByVal Argument As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case Argument.KeyCode
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            Case Keys.F1
                SharedSession.Session.AppHelp.Displayhelp(Me.Name)
        End Select
    End Sub
#End Region

    Private _column As Syveza.Entities.ListColumn
    Public ReadOnly Property SelectedValue As String
        Get
            Return ctList.SelectedValue
        End Get
    End Property

    Public Sub Initialize(ByVal Column As Syveza.Entities.ListColumn, ByVal Lookup As String)
        _column = Column

        ' "0" selects name search and "1" selects description search; any other stored value falls
        ' back to searching both.
        Dim searchSetting = SharedSession.Session.Users.getSearchSetting(SharedSession.Session.Users.CurrentUser.Id, _column.ColumnName)
        If searchSetting = "0" Then
            searchName.Select()
        Else
            If searchSetting = "1" Then
                searchDim.Select()
            Else
                searchBoth.Select()
            End If
        End If

        searchBoth.Text = SharedSession.Session.Translate.GetText("SELECT_BOTH")

        btnOk.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")

        Me.Text = SharedSession.Session.Translate.GetColumnText(SharedSession.Session.ListProfiles.Item("KONTERING").Name, Column.ColumnName, Column.Caption)

        ' The first table of the query result needs at least two columns, because their names
        ' become the labels of the name and description options.
        Dim SQLData = SharedSession.Session.Invoices.ExecuteSQL(Lookup)
        searchName.Text = SQLData.Tables(0).Columns(0).ColumnName
        searchDim.Text = SQLData.Tables(0).Columns(1).ColumnName

        ctList.Initialize(Column, Lookup, searchSetting, SQLData)

        ' The caret is placed at the start of the search box with no text selected before focus
        ' moves to the list.
        ctList.txtSearch.Select(0, 0)
        ctList.Focus()
        isInit = True

    End Sub

    ''' <summary>
    ''' The flag is untyped, which is why the handlers wrap it in CBool. It stays False until
    ''' Initialize finishes, so mode selections made during setup are not written back.
    ''' </summary>
    Private isInit = False

    ''' <summary>
    ''' This handler is wired to Click, not CheckedChanged. The isInit guard keeps it from saving or
    ''' re-searching before Initialize has supplied _column and the list data.
    ''' </summary>
    Private Sub searchBoth_CheckedChanged(sender As Object, e As EventArgs) Handles searchBoth.Click
        If (CBool(isInit)) Then
            SharedSession.Session.Users.updateSearchSetting(SharedSession.Session.Users.CurrentUser.Id, _column.ColumnName, EnumSortOnColumn.both)
            ctList.whereToSearch(EnumSortOnColumn.both)
        End If
    End Sub

    Private Sub searchDim_CheckedChanged(sender As Object, e As EventArgs) Handles searchDim.Click
        If (CBool(isInit)) Then
            SharedSession.Session.Users.updateSearchSetting(SharedSession.Session.Users.CurrentUser.Id, _column.ColumnName, EnumSortOnColumn.description)
            ctList.whereToSearch(EnumSortOnColumn.description)
        End If
    End Sub

    Private Sub searchName_CheckedChanged(sender As Object, e As EventArgs) Handles searchName.Click
        If (CBool(isInit)) Then
            SharedSession.Session.Users.updateSearchSetting(SharedSession.Session.Users.CurrentUser.Id, _column.ColumnName, EnumSortOnColumn.name)
            ctList.whereToSearch(EnumSortOnColumn.name)
        End If
    End Sub

    ''' <summary>
    ''' Every activation returns focus to the list control, so keyboard input goes there first.
    ''' </summary>
    Private Sub frmListColumnValues_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.ctList.Focus()
    End Sub
End Class
