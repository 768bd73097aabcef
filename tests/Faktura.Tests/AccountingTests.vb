Imports Faktura
Imports Syveza

''' <summary>
''' The accounting area's items of the workspace's main menu (approval flows) against the server stand-in,
''' fresh data for each test.
''' </summary>
Public Class AccountingTests
    Inherits FreshServerTests

    <Fact>
    Public Sub AManualFlowBuiltForTheInvoiceHandsItToItsFirstUser()
        Dim m = Workspace()
        Dim invoice = CType(S.Invoices.CurrentRow("Id"), Guid)
        OnDialog(Of Form)(Sub(f)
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
