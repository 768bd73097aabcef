Imports System.Reflection
Imports Syveza.BFOnline.Controls

''' <summary>
''' The invoice list's search, forward and flow start against the server stand-in (fresh data for
''' each test); the list sits beside the folder tree, which opens the folder as the workspace does.
''' </summary>
Public Class DocumentsListTests
    Implements IDisposable

    Private ReadOnly Server As New Server
    Private Screen As Form
    Private List As ctrlDataList

    Private Sub Open(login As String, password As String, view As String)
        Server.SignIn(login, password)
        Screen = New Form With {.ShowInTaskbar = False, .Size = New Drawing.Size(1200, 700)}
        Dim tree As New ctrlMenuTree With {.Dock = DockStyle.Left, .SelectedViewName = view}
        List = New ctrlDataList With {.Dock = DockStyle.Fill}
        Screen.Controls.Add(List)
        Screen.Controls.Add(tree)
        Screen.Show()
        List.Initialize()
        tree.Initialize()
        tree.SelectDefaultNode()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Screen?.Dispose()
        Server.Dispose()
    End Sub

    Private Function Listed() As Integer()
        Return List.docList.Grid.Rows.Where(Function(r) Not r.Hidden).Select(Function(r) CInt(r.Cells("DocId").Value)).ToArray()
    End Function

    ''' <summary>Types the text into the quick search box and presses Enter.</summary>
    Private Sub QuickSearch(text As String)
        Dim box = CType(List.Controls.Find("TextBox_QuickSearch", True).Single(), TextBox)
        box.Text = text
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    ''' <summary>Issue 16 job 1: a creditor name or an invoice number typed in the quick search narrows the list; an empty search shows it all.</summary>
    <Fact>
    Public Sub QuickSearchNarrowsTheListToTheCreditorOrNumberTyped()
        Open(Server.Anna, Server.AnnaPassword, "INBOX")
        QuickSearch("kontor")
        Assert.Equal({1001}, Listed())
        QuickSearch("77812")
        Assert.Equal({1002}, Listed())
        QuickSearch("'%")
        Assert.Equal({1003, 1002, 1001}, Listed())
        Assert.Empty(Server.Errors)
    End Sub
End Class
