Imports Faktura
Imports Syveza

''' <summary>
''' The accounting area's items of the workspace's main menu (approval flows) against the server stand-in,
''' fresh data for each test.
''' </summary>
Public Class AccountingTests
    Implements IDisposable

    Private ReadOnly Srv As New Server
    Private ReadOnly S As Session
    Private Screen As Form

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        S = Srv.SignIn(Server.Anna, Server.AnnaPassword)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Screen?.Dispose()
        Srv.Dispose()
    End Sub

    ''' <summary>The company's workspace, opened as 010's company selection opens it, on a form.</summary>
    Private Function Workspace() As MasterControl_Invoices
        Dim m As New MasterControl_Invoices With {.Visible = False}
        m.Initialize()
        m.Visible = True
        m.MenuTree.SelectDefaultNode()
        Screen = New Form With {.ShowInTaskbar = False, .Size = New Drawing.Size(1200, 800)}
        m.Dock = DockStyle.Fill
        Screen.Controls.Add(m)
        Screen.Show()
        Application.DoEvents()
        Return m
    End Function

    ''' <summary>Runs act on the next modal window once it is shown.</summary>
    Private Shared Sub OnDialog(act As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                               If f Is Nothing Then Return
                               t.Dispose()
                               act(f)
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub AManualFlowBuiltForTheInvoiceHandsItToItsFirstUser()
        Dim m = Workspace()
        Dim invoice = CType(S.Invoices.CurrentRow("Id"), Guid)
        OnDialog(Sub(f)
                     Dim users As Object = f.Controls.Find("lueUsers", True).Single()
                     Dim add As Object = f.Controls.Find("btnAddUser", True).Single()
                     For Each login In {Server.Bo, Server.Bo, Server.Anna}
                         users.EditValue = login
                         add.PerformClick()
                     Next
                     f.AcceptButton.PerformClick()
                 End Sub)
        m.MainMenu.ManuelFlowToolStripMenuItem.PerformClick()

        Assert.Empty(Srv.Errors)
        Dim profile = S.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.ForceReload).Single(Function(p) p.Name = "Manuel flow")
        Assert.Equal({Server.Bo, Server.Anna}, S.Flow.GetStepFlowProfileUsers(profile.Id).OrderBy(Function(u) u.FlowIndex).Select(Function(u) u.User.login).ToArray())
        Assert.Equal({Server.Bo}, S.Flow.GetItemOwners(invoice).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("UserLogin").ToString).ToArray())
        Assert.Equal(FlowStatus.InFlow, CType(S.Invoices.GetItemRow(invoice)("FlowStatus"), FlowStatus))
    End Sub
End Class
