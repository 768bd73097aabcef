Imports Faktura

''' <summary>
''' The invoice fields that take their values from a named list (p_GetListView): the CVR number's
''' lookup list of the creditors (SEARCH) and the department's drop-down (COMBOLIST).
''' </summary>
Partial Public Class DocumentsTests

    ''' <summary>The invoice again as the store keeps it: the folder All invoices lists it anew.</summary>
    Private Function Reloaded(docId As Integer) As Dictionary(Of String, ctrlField)
        Folder("All invoices")
        Pick(docId)
        Return Fields()
    End Function

    ''' <summary>The names of the rows the lookup list shows.</summary>
    Private Shared Function Listed(d As frmSearchView) As String()
        Return d.SearchView.dg.Rows.Select(Function(r) CStr(r.Cells("name").Value)).ToArray()
    End Function

    ''' <summary>The CVR number's button opens the creditors; typing filters them, Enter writes the pick's CVR number, creditor number and creditor into the invoice, which stand after a reload; Cancel changes nothing.</summary>
    <Fact>
    Public Sub ACreditorPickedInTheCvrLookupListFillsTheInvoiceAndStandsAfterAReload()
        Open(1003)
        Screen.Activate()
        Fields()("CVR").oTxt.Focus()
        Dim all As String() = Nothing, filtered As String() = Nothing
        OnDialog(Of frmSearchView)(Sub(d)
                                       all = Listed(d)
                                       d.SearchView.TextBox1.Text = "k"
                                       d.btnCancel.PerformClick()
                                   End Sub)
        Fields()("CVR").btnSearch.PerformClick()
        Assert.Equal({"Elvaerket ApS", "Hanse Papier GmbH", "Kontorland A/S", "Papirhuset I/S"}, all)
        Assert.Equal({"", "5003"}, {Fields()("CVR").oTxt.Text, CStr(S.Invoices.CurrentRow("KreditorNo"))})

        OnDialog(Of frmSearchView)(Sub(d)
                                       d.SearchView.TextBox1.Text = "el"
                                       filtered = Listed(d)
                                       GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d.SearchView.TextBox1, {New KeyEventArgs(Keys.Enter)})
                                   End Sub)
        Fields()("CVR").btnSearch.PerformClick()
        Assert.Equal({"Elvaerket ApS"}, filtered)
        Fields()("InvoiceNo").oTxt.Focus()
        Application.DoEvents()

        Dim f = Reloaded(1003)
        Assert.Equal({"23456789", "5002", "Elvaerket ApS"}, {f("CVR").oTxt.Text, f("KreditorNo").oTxt.Text, f("Kreditor").txtCreditor.Text})
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>In the CVR lookup list a star at the start of the typed text is a wildcard, and one inside it is a plain character.</summary>
    <Fact>
    Public Sub AStarTypedInTheCvrLookupListFiltersTheCreditorsAndNeverBreaksTheList()
        Open(1003)
        Screen.Activate()
        Dim inner As String() = Nothing, leading As String() = Nothing, failure As Exception = Nothing
        OnDialog(Of frmSearchView)(Sub(d)
                                       Try
                                           d.SearchView.TextBox1.Text = "*land"
                                           leading = Listed(d)
                                           d.SearchView.TextBox1.Text = "Papir*huset"
                                           inner = Listed(d)
                                       Catch ex As Exception
                                           failure = ex
                                       End Try
                                       d.btnCancel.PerformClick()
                                   End Sub)
        Fields()("CVR").btnSearch.PerformClick()
        Assert.Null(failure)
        Assert.Equal({"Kontorland A/S"}, leading)
        Assert.Empty(inner)
    End Sub

    ''' <summary>The department's drop-down lists the departments' names, and a name picked stands after a reload.</summary>
    <Fact>
    Public Sub TheDepartmentDropDownListsTheDepartmentsAndAPickedOneStandsAfterAReload()
        Open(1001)
        Dim department = Fields()("Department").oCbo
        Assert.Equal({"Administration", "Sales", "Service", "Warehouse"}, department.Items.Cast(Of String).ToArray())
        Screen.Activate()
        department.Focus()
        department.SelectedItem = "Warehouse"
        Fields()("InvoiceNo").oTxt.Focus()
        Application.DoEvents()

        Assert.Equal("Warehouse", Reloaded(1001)("Department").oCbo.Text)
        Assert.Empty(Srv.Errors)
    End Sub
End Class
