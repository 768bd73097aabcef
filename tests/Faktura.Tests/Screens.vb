Imports Faktura

''' <summary>The controls and the company's workspace on a form, as the test classes show them.</summary>
Friend Module Screens

    ''' <summary>Shows the control on a form, so that its events fire as on screen.</summary>
    Function Host(c As Control, Optional width As Integer = 1000, Optional height As Integer = 700) As Form
        Dim f As New Form With {.ShowInTaskbar = False, .Size = New Drawing.Size(width, height)}
        c.Dock = DockStyle.Fill
        f.Controls.Add(c)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>The company's workspace, opened as 010's company selection opens it, on a form.</summary>
    Function OpenWorkspace(ByRef m As MasterControl_Invoices, Optional width As Integer = 1000, Optional height As Integer = 700) As Form
        m = New MasterControl_Invoices With {.Visible = False}
        m.Initialize()
        m.Visible = True
        m.MenuTree.SelectDefaultNode()
        Return Host(m, width, height)
    End Function

    Function ListGrid(m As MasterControl_Invoices) As Infragistics.Win.UltraWinGrid.UltraGrid
        Return CType(m.ctrlMainContents.cInvoicing.cList.Controls.Find("dg", True).Single(), Infragistics.Win.UltraWinGrid.UltraGrid)
    End Function
End Module
