' Fills a two-column property/value list with chosen fields of a tree menu item and binds the same
' item to a property grid. Column headers are translated. Any exception is shown in a message box
' instead of being passed up.
Imports Syveza.Entities

Public Class ctrlProperties_TreeItem

    Public Sub Initialize(MenuItem As TreeMenuItem)
        Try
            lw.Columns(0).Text = Session.Translate.GetText("PROPERTY")
            lw.Columns(1).Text = Session.Translate.GetText("VALUE")

            ' Clearing first lets Initialize be called again for another item without duplicate
            ' rows.
            lw.Items.Clear()
            Dim lwItem As ListViewItem = Nothing
            lwItem = lw.Items.Add("Id")
            lwItem.SubItems.Add(MenuItem.Id.ToString)
            lwItem = lw.Items.Add("Parent")
            ' Each value goes through ToString, so a Nothing member throws and jumps to the catch.
            ' The rows added before that point stay in the list.
            lwItem.SubItems.Add(MenuItem.Parent.ToString)
            lwItem = lw.Items.Add("MenuType")
            lwItem.SubItems.Add(MenuItem.MenuType.ToString)
            lwItem = lw.Items.Add("Label")
            lwItem.SubItems.Add(MenuItem.Label.ToString)
            lwItem = lw.Items.Add("Action")
            lwItem.SubItems.Add(MenuItem.Action.ToString)
            lwItem = lw.Items.Add("RowsReadOnly")
            lwItem.SubItems.Add(MenuItem.RowsReadOnly.ToString)
            ' This row gets no value subitem, so its Value column stays blank.
            lwItem = lw.Items.Add("Use Approve")
            lwItem = lw.Items.Add("Profile Name")
            lwItem.SubItems.Add(MenuItem.ViewProfileName.ToString)

            pg.SelectedObject = MenuItem

        Catch ex As Exception
            MsgBox("Properties_TreeMenuItem: " & ex.Message)
        End Try
    End Sub

End Class
