Imports System.Reflection
Imports Faktura
Imports Syveza

''' <summary>The invoice workspace and its field editors, signed in to company 10001 of one server for the class.</summary>
Public Class FakturaTests
    Implements IClassFixture(Of Server)

    ''' <summary>
    ''' The fixture server is shared by every test of the class, so its error list would carry over
    ''' from one test to the next if the constructor did not clear it.
    ''' </summary>
    Private ReadOnly Srv As Server
    ''' <summary>
    ''' The helpers below build their menu items and fields on this shared session, so they work
    ''' against the same invoice store the workspace uses.
    ''' </summary>
    Private ReadOnly S As Session = SharedSession.Session

    ''' <summary>
    ''' xUnit runs this before each test: it sets the invariant culture, signs in, gives the
    ''' invoices session a current LIST folder, and then drops the errors logged so far.
    ''' </summary>
    Public Sub New(fixture As Server)
        ' The invariant culture makes the expected strings below come out as written, such as
        ' "1234.5" and '3/5/2024 00:00:00'; the comma-culture test changes it and then restores
        ' it.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Srv = fixture
        Srv.SignIn(Server.Anna, Server.AnnaPassword)
        S.Invoices.TreeMenuClick(TreeItem("LIST", ""))
        ' Clearing here leaves out errors from sign-in and the folder click, so each
        ' Assert.Empty(Srv.Errors) covers only what its own test does.
        Srv.Errors.Clear()
    End Sub

    ''' <summary>A folder of the menu tree of the given type.</summary>
    Private Function TreeItem(menuType As String, action As String) As Entities.TreeMenuItem
        ' The table has the columns TreeMenuItem reads by name, all typed Object so that DBNull
        ' and mixed values fit.
        Dim t As New DataTable
        For Each c In {"id", "parent", "menutype", "label", "action", "tooltip", "rowsreadonly", "columntranslator", "TreeExpand", "Query", "CountQuery", "profilename", "sortorder"}
            t.Columns.Add(c, GetType(Object))
        Next
        ' The row has a new Guid as id, DBNull as parent, label "Folder", profile "Standard" and
        ' sort order 1; only the type and action vary.
        Return New Entities.TreeMenuItem(t.Rows.Add(Guid.NewGuid, DBNull.Value, menuType, "Folder", action, "", False, "", False, "", DBNull.Value, "Standard", 1), S)
    End Function

    ''' <summary>An invoice field of the given database column type.</summary>
    Private Function Field(columnType As String, Optional name As String = "felt") As Entities.InvoiceField
        ' Field uses the same one-row-table approach for InvoiceField's columns.
        Dim t As New DataTable
        For Each c In {"Id", "ViewName", "ColumnName", "Label", "ColumnType", "ComboViewName", "IsReadonly", "SearchListName",
                       "SearchListReturnColumn", "sortorder", "showinlist", "showinfieldlist", "columntranslator", "ismandatory",
                       "TextAlign", "SearchValidateSQL", "SearchReturnSQL", "SearchErrorMessageKey"}
            t.Columns.Add(c, GetType(Object))
        Next
        ' Between tests only the column type and column name vary; the field is editable and
        ' optional, and its three search SQL and message columns are DBNull.
        Dim r = t.Rows.Add(Guid.NewGuid, "v", name, "Felt", columnType, "", False, "", "", 1, True, True, "", False, "LEFT", DBNull.Value, DBNull.Value, DBNull.Value)
        ' FieldValue starts as DBNull, an empty field; the DOCTYPE theory case replaces it with 0.
        Return New Entities.InvoiceField(r, S) With {.FieldValue = DBNull.Value}
    End Function

    ''' <summary>
    ''' Returns the given names, in the given order, for which a deep Find turns up at least one
    ''' visible control; a WinForms control only reports Visible once its parents are shown.
    ''' </summary>
    Private Shared Function Shown(parent As Control, ParamArray names As String()) As String()
        Return names.Where(Function(n) parent.Controls.Find(n, True).Any(Function(c) c.Visible)).ToArray()
    End Function

    ''' <summary>
    ''' The company opens on its inbox: the list holds the user's inbox invoices, the first is
    ''' selected, its fields show its values and the viewer its PDF.
    ''' </summary>
    <Fact>
    Public Sub TheWorkspaceOpensOnTheInboxWithTheSelectedInvoicesFieldsAndPdfAndF1OpensTheHelpWindow()
        ' OpenWorkspace fills m, and the form it returns is disposed at End Using.
        Dim m As MasterControl_Invoices = Nothing
        Using OpenWorkspace(m)
            Assert.Empty(Srv.Errors)
            Assert.NotNull(m.MainMenu.MenuStrip1.Renderer)
            ' Opening the workspace replaces the LIST folder clicked in the constructor with the
            ' inbox as the current tree item.
            Assert.Equal("INBOX", S.Invoices.CurrentTreeItem.Action)
            ' The inbox lists its invoices by descending DocId, so 1003 comes first and is the one
            ' selected.
            Assert.Equal({1003, 1002, 1001}, ListGrid(m).Rows.Select(Function(r) CInt(r.Cells("DocId").Value)).ToArray())
            ' Only visible field controls are collected, keyed by column name, so hidden fields
            ' are left out of the check.
            Dim fields = m.FrontFields.Fields.FieldControls.Cast(Of ctrlField).Where(Function(f) f.Visible).ToDictionary(Function(f) f.Field.ColumnName, Function(f) f.Field.FieldValue)
            Assert.Equal({"Papirhuset I/S", "5003", "K-311", -750D}, {fields("Kreditor"), fields("KreditorNo"), fields("InvoiceNo"), fields("Belob")})
            Assert.Equal("invoice-1003.pdf", S.Invoices.CurrentFile.OrgFilename)
            ' Single demands exactly one viewer named "dv" under the document control.
            Dim viewer = m.ctrlMainContents.cInvoicing.cDoc.Controls.Find("dv", True).OfType(Of SyveZa.Batchflow4.Controls.DocumentViewer.ctrlDocumentViewer).Single()
            Assert.True(viewer.Visible)
            Assert.Equal(1, viewer.PageCount)

            S.AppHelp.Displayhelp("frmTest")
            ' Single fails if no help window is open or if more than one is, which is why the
            ' window is closed afterwards.
            Dim help = Application.OpenForms.OfType(Of frmAppHelp).Single()
            Assert.Equal("frmTest", help.IE.Context)
            help.Close()
            ' Emptying the cache keeps this test's invoice data away from the next test on the
            ' shared session.
            S.Invoices.ClearAllCache()
        End Using
    End Sub

    ''' <summary>
    ''' An invoice field edited in the field panel is saved when the user leaves it, and the
    ''' history tab shows the change.
    ''' </summary>
    <Fact>
    Public Sub AnEditedFieldIsSavedOnLeavingItAndTheHistoryTabShowsTheChange()
        Dim m As MasterControl_Invoices = Nothing
        Using f = OpenWorkspace(m)
            Dim grid = ListGrid(m)
            ' Setting ActiveRow selects invoice 1002; DoEvents lets the field panel load it before
            ' its controls are read.
            grid.ActiveRow = grid.Rows.Single(Function(r) CInt(r.Cells("DocId").Value) = 1002)
            Application.DoEvents()
            ' Hidden field controls are included here, and ToDictionary would throw on a repeated
            ' column name.
            Dim fields = m.FrontFields.Fields.FieldControls.Cast(Of ctrlField).ToDictionary(Function(c) c.Field.ColumnName)
            ' Moving the focus from InvoiceNo to KreditorNo on the active form is what saves the
            ' edit, and the store row has the new value right after, with no DoEvents.
            f.Activate()
            fields("InvoiceNo").oTxt.Focus()
            fields("InvoiceNo").oTxt.Text = "77812-B"
            fields("KreditorNo").oTxt.Focus()
            Assert.Equal("77812-B", S.Invoices.GetItemRow(New Guid("88888888-0000-0000-0000-000000001002"))("InvoiceNo"))

            m.FrontFields.TabControl1.SelectedTab = m.FrontFields.tabHistory
            ' Row 0 holds the newest change; columns 1 to 3 give the user, the action and the old
            ' → new text.
            Dim latest = m.FrontFields.History.dg.Rows(0)
            Assert.Equal({"Log in", "anna@nordlys.example", "Field changed", "Invoice no.: ""77812"" → ""77812-B""."},
                         {m.FrontFields.History.dg.Columns(1).HeaderText, latest.Cells(1).Value, latest.Cells(2).Value, latest.Cells(3).Value})
            S.Invoices.ClearAllCache()
        End Using
    End Sub

    ''' <summary>
    ''' Each case gives the column type, the editor ctrlField should show and the one
    ''' ctrlSearchField should show, where "" means none: DOCTYPE has no search editor and NUMERIC
    ''' no field-panel editor.
    ''' </summary>
    <Theory>
    <InlineData("TEXT", "oTxt", "oTxt")>
    <InlineData("SEARCH", "btnSearch", "btnSearch")>
    <InlineData("CREDITOR", "txtCreditor", "txtCreditor")>
    <InlineData("COMBOLIST", "oCbo", "oCbo")>
    <InlineData("MONEY", "txtMoney", "txtMoney")>
    <InlineData("BIT", "oChk", "oChk")>
    <InlineData("NOTE", "cNote", "cNote")>
    <InlineData("DATE", "cDato", "cDato")>
    <InlineData("CURRENCY", "cboCurrency", "cboCurrency")>
    <InlineData("CBOFLOW", "cboFlow", "cboFlow")>
    <InlineData("CBOTEMPL", "cboTemplate", "cboTemplate")>
    <InlineData("DOCTYPE", "cboDocType", "")>
    <InlineData("NUMERIC", "", "cNum")>
    Public Sub EachColumnTypeShowsItsEditor(columnType As String, editor As String, searchEditor As String)
        ' Every editor name is listed, so comparing with Shown also proves the others are hidden.
        Dim editors = {"oTxt", "btnSearch", "txtCreditor", "oCbo", "txtMoney", "oChk", "cNote", "cDato", "cboCurrency", "cboFlow", "cboTemplate", "cboDocType", "cNum"}
        Dim edit As New ctrlField
        Dim f = Field(columnType)
        If columnType = "DOCTYPE" Then f.FieldValue = 0
        edit.SetField(f)
        Using Host(edit)
            ' A SEARCH field shows its text box beside the button, so it expects {"oTxt",
            ' "btnSearch"} in the list's order; MONEY expects just {"txtMoney"}.
            Assert.Equal(If(editor = "", {}, If(editor = "btnSearch", {"oTxt", editor}, {editor})), Shown(edit, editors))
        End Using
        Dim search As New ctrlSearchField
        ' A fresh Field entity is built so the search control does not share one with the field
        ' panel.
        search.SetField(Field(columnType), False)
        Using Host(search)
            Assert.Equal(If(searchEditor = "", {}, If(searchEditor = "btnSearch", {"oTxt", searchEditor}, {searchEditor})), Shown(search, editors))
        End Using
        ' Only errors naming SetField or a constructor fail a case.
        Assert.Empty(Srv.Errors.Where(Function(m) m.Contains("SetField") OrElse m.Contains(".New(")))
    End Sub

    ''' <summary>A read-only document type field with no type yet is shown read-only.</summary>
    <Fact>
    Public Sub AReadOnlyDocumentTypeWithoutAValueIsReadOnly()
        Dim edit As New ctrlField
        Dim f = Field("DOCTYPE")
        f.IsReadonly = True
        edit.SetField(f)
        ' The control is checked without a host, and FieldValue is still DBNull.
        Assert.True(edit.cboDocType.ReadOnly)
        Assert.Empty(Srv.Errors)
    End Sub

    ''' <summary>A creditor number marked unknown in the configured colours takes the keys typed to correct it.</summary>
    <Fact>
    Public Sub AnUnknownCreditorNumberTakesTheKeysTypedToCorrectIt()
        S.Configuration.SetKeyValue("CREDITOR_VALIDATION_BACKCOLOR", "#FFC0C0")
        S.Configuration.SetKeyValue("CREDITOR_VALIDATION_FORECOLOR", "#C00000")
        Dim edit As New ctrlField
        Dim f = Field("TEXT", "KreditorNo")
        ' The field is then marked unknown in the colours set above, with SetField called after
        ' hosting.
        f.CreditorValid = False
        Using Host(edit)
            edit.SetField(f)
            Dim key As New KeyEventArgs(Keys.Back)
            ' OnKeyDown is protected, so it is invoked by reflection to run the text box's KeyDown
            ' handling on this args object; SuppressKeyPress staying False means Backspace gets
            ' through.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(edit.oTxt, {key})
            Assert.False(key.SuppressKeyPress)
        End Using
    End Sub

    ''' <summary>
    ''' A star becomes % and a quote is doubled; empty text or an unchecked box gives ""; a date
    ''' covers its whole day, from 00:00:00 to 23:59:59.
    ''' </summary>
    <Fact>
    Public Sub SearchFieldsTurnTheirValueIntoAWhereClause()
        Dim text As New ctrlSearchField
        text.SetField(Field("TEXT", "Kreditor"), False)
        text.oTxt.Text = "O'Brien*"
        Assert.Equal("Kreditor like 'O''Brien%'", text.GetSearchString())
        text.oTxt.Text = ""
        Assert.Equal("", text.GetSearchString())

        Dim bit As New ctrlSearchField
        bit.SetField(Field("BIT", "Betalt"), False)
        Assert.Equal("", bit.GetSearchString())
        bit.oChk.Checked = True
        Assert.Equal("Betalt = 1", bit.GetSearchString())

        Dim money As New ctrlSearchField
        money.SetField(Field("MONEY", "Belob"), True)
        money.Value = "1234.5"
        Assert.Equal("Belob = 1234.5", money.GetSearchString())

        Dim dato As New ctrlSearchField
        dato.SetField(Field("DATE", "Dato"), True)
        dato.Value = New Date(2024, 3, 5)
        Assert.Equal("Dato >= '3/5/2024 00:00:00' AND Dato <= '3/5/2024 23:59:59'", dato.GetSearchString())
    End Sub

    <Fact>
    Public Sub ANumberSearchedUnderACommaCultureBecomesAValidCondition()
        ' Under da-DK, 2.5 is written "2,5", yet the clause must keep the dot; Finally restores
        ' the culture for later tests.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("da-DK")
        Try
            Dim number As New ctrlSearchField
            number.SetField(Field("NUMERIC", "Antal"), False)
            number.cNum.Value = 2.5D
            Assert.Equal("Antal = 2.5", number.GetSearchString())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        End Try
    End Sub

    <Fact>
    Public Sub CollapsingTheDocumentDetachesItAndExpandingDocksItAgain()
        Dim c As New ctrlInvoicing
        Using Host(c)
            ' The split container and the Collapse event's backing field (VB names it
            ' onCollapseEvent) are private, so both are read by reflection; DynamicInvoke raises
            ' the event as the document control would.
            Dim split = CType(GetType(ctrlInvoicing).GetField("_SplitContainer1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(c), SplitContainer)
            split.SplitterDistance = 300
            Dim collapse = CType(GetType(Syveza.BFOnline.Controls.ctrlDocument).GetField("onCollapseEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(c.cDoc), [Delegate])

            ' Closing detaches the document: panel 2 shrinks to at most 25 px, and the document
            ' shows in ExternalDialog.
            collapse.DynamicInvoke(Enumerations.CollapseMode.Close)
            Application.DoEvents()
            Assert.True(split.Panel2.Height <= 25)
            Assert.True(c.ExternalDialog.Visible)

            ' Closing the dialog docks it again at the 300 set before; the dialog is hidden, not
            ' disposed, so it can be reused.
            c.ExternalDialog.Close()
            Application.DoEvents()
            Assert.Equal(300, split.SplitterDistance)
            Assert.False(c.ExternalDialog.Visible)
            Assert.False(c.ExternalDialog.IsDisposed)

            ' Opening when already docked leaves the splitter at 300.
            collapse.DynamicInvoke(Enumerations.CollapseMode.Open)
            Assert.Equal(300, split.SplitterDistance)
        End Using
    End Sub

    <Fact>
    Public Sub AnAddedServerIsListedForSelection()
        ' The server file is deleted first so that Single sees only this entry, and deleted again
        ' at the end.
        IO.File.Delete(ctrlAddServer.ServerFile)
        Dim item As New ctrlAddServerItem
        item.txtUrl.Text = "127.0.0.1"
        item.txtPort.Text = "8085"
        item.txtName.Text = "Test"
        item.txtSerial.Text = "10001"
        ' The OK click stores the entry; the port comes back as a number and is compared as text.
        item.btnOk.PerformClick()
        Dim list As New ctrlAddServer
        list.LoadServers()
        Dim srv = list.Servers.Single()
        Assert.Equal({"127.0.0.1", "8085", "Test", "10001"}, {srv.ServerURL, srv.ServerPort.ToString, srv.Displayname, srv.SerialNumber})
        IO.File.Delete(ctrlAddServer.ServerFile)
    End Sub
End Class
