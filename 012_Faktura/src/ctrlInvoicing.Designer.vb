<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlInvoicing
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cList = New Syveza.BFOnline.Controls.ctrlDataList()
        Me.cDoc = New Syveza.BFOnline.Controls.ctrlDocument()
        Me.SplitAccounting = New System.Windows.Forms.SplitContainer()
        Me.Accounting_Main = New SyveZa.BatchFlow4.Controls.CustomList.ctrlCustomList()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitAccounting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitAccounting.Panel1.SuspendLayout()
        Me.SplitAccounting.Panel2.SuspendLayout()
        Me.SplitAccounting.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.cList)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.cDoc)
        Me.SplitContainer1.Size = New System.Drawing.Size(968, 275)
        Me.SplitContainer1.SplitterDistance = 116
        Me.SplitContainer1.SplitterWidth = 2
        Me.SplitContainer1.TabIndex = 0
        '
        'cList
        '
        Me.cList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cList.Location = New System.Drawing.Point(0, 0)
        Me.cList.Name = "cList"
        Me.cList.Size = New System.Drawing.Size(968, 116)
        Me.cList.TabIndex = 0
        '
        'cDoc
        '
        Me.cDoc.AutoSize = True
        Me.cDoc.BackColor = System.Drawing.SystemColors.Window
        Me.cDoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cDoc.Displaymode = Syveza.BFOnline.Controls.DisplayMode.Normal
        Me.cDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cDoc.Location = New System.Drawing.Point(0, 0)
        Me.cDoc.Name = "cDoc"
        Me.cDoc.Size = New System.Drawing.Size(968, 157)
        Me.cDoc.TabIndex = 0
        '
        'SplitAccounting
        '
        Me.SplitAccounting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitAccounting.Location = New System.Drawing.Point(0, 0)
        Me.SplitAccounting.Name = "SplitAccounting"
        Me.SplitAccounting.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitAccounting.Panel1
        '
        Me.SplitAccounting.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitAccounting.Panel2
        '
        Me.SplitAccounting.Panel2.Controls.Add(Me.Accounting_Main)
        Me.SplitAccounting.Size = New System.Drawing.Size(968, 552)
        Me.SplitAccounting.SplitterDistance = 275
        Me.SplitAccounting.SplitterWidth = 2
        Me.SplitAccounting.TabIndex = 0
        '
        'Accounting_Main
        '
        Me.Accounting_Main.BackColor = System.Drawing.Color.White
        Me.Accounting_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accounting_Main.Item = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.Accounting_Main.Location = New System.Drawing.Point(0, 0)
        Me.Accounting_Main.Name = "Accounting_Main"
        Me.Accounting_Main.ProfileName = Nothing
        Me.Accounting_Main.Size = New System.Drawing.Size(968, 275)
        Me.Accounting_Main.TabIndex = 0
        '
        'ctrlInvoicing
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.SplitAccounting)
        Me.Name = "ctrlInvoicing"
        Me.Size = New System.Drawing.Size(968, 552)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitAccounting.Panel1.ResumeLayout(False)
        Me.SplitAccounting.Panel2.ResumeLayout(False)
        CType(Me.SplitAccounting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitAccounting.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cList As Syveza.BFOnline.Controls.ctrlDataList
    Friend WithEvents cDoc As Syveza.BFOnline.Controls.ctrldocument
    Friend WithEvents ExternalDialog As New frmDetatchedDocument
    Private WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Private WithEvents SplitAccounting As System.Windows.Forms.SplitContainer
    Friend WithEvents Accounting_Main As SyveZa.BatchFlow4.Controls.CustomList.ctrlCustomList

End Class
