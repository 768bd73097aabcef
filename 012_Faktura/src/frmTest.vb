' A test form that creates a control from an external assembly by reflection and places it at the
' form's top-left corner, and fills a list control with an invoice dataset shown through one
' configured grid column.
Imports Syveza.SharedSession

Public Class frmTest

    Private Sub Assm()
        Dim asm As Reflection.Assembly
        asm = Reflection.Assembly.LoadFile("C:\Documents and Settings\user1\Dokumenter\Visual Studio 2005\Projects\TestControls\TestControls\bin\Debug\TestControls.dll")

        Dim c As Control

        Dim tp As Type = GetType(Windows.Forms.Control)

        Dim members(-1) As Reflection.MemberInfo
        members = tp.GetMembers(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)

        ' CreateInstance returns Nothing when the type name is not found in the loaded assembly,
        ' so the lines after it rely on that type being present.
        c = asm.CreateInstance("TestControls.myControl")
        Me.Controls.Add(c)
        c.ToString()
        c.Top = 0
        c.Left = 0
        c.Visible = True
        c.Show()

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' The first table of the returned dataset becomes the list's data source, and the column
        ' list assigned afterwards maps the AccountNo field to a display label.
        Dim Ds As DataSet = Session.Invoices.GetListView("AccountSchedule")
        cList.DataSource = Ds.Tables(0)
        Dim Columns As New Generic.List(Of Syveza.BFOnline.Controls.GridColumn)
        Dim GC As New Syveza.BFOnline.Controls.GridColumn

        GC.GridColumnLabel = "Alex"
        GC.ColumnName = "AccountNo"

        Columns.Add(GC)

        Me.cList.GridColumns = Columns


    End Sub

    Private Sub cList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cList.Load
    End Sub
End Class
