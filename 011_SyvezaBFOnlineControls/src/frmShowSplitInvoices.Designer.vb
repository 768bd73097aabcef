<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowSplitInvoices
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.SplitInvoicesList = New System.Windows.Forms.ListView()
        Me.colDocid = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colInvoiceNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColOwner = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColFlowStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'SplitInvoicesList
        '
        Me.SplitInvoicesList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDocid, Me.colInvoiceNo, Me.ColOwner, Me.colAmount, Me.ColFlowStatus})
        Me.SplitInvoicesList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitInvoicesList.FullRowSelect = True
        Me.SplitInvoicesList.GridLines = True
        Me.SplitInvoicesList.HideSelection = False
        Me.SplitInvoicesList.Location = New System.Drawing.Point(0, 0)
        Me.SplitInvoicesList.MultiSelect = False
        Me.SplitInvoicesList.Name = "SplitInvoicesList"
        Me.SplitInvoicesList.Size = New System.Drawing.Size(567, 527)
        Me.SplitInvoicesList.TabIndex = 2
        Me.SplitInvoicesList.UseCompatibleStateImageBehavior = False
        Me.SplitInvoicesList.View = System.Windows.Forms.View.Details
        '
        'colDocid
        '
        Me.colDocid.Text = "_ID"
        '
        'colInvoiceNo
        '
        Me.colInvoiceNo.Text = "_InvoiceNo"
        Me.colInvoiceNo.Width = 99
        '
        'ColOwner
        '
        Me.ColOwner.Text = "_Owner"
        Me.ColOwner.Width = 99
        '
        'colAmount
        '
        Me.colAmount.Text = "_Amount"
        Me.colAmount.Width = 105
        '
        'ColFlowStatus
        '
        Me.ColFlowStatus.Text = "_Flow status"
        Me.ColFlowStatus.Width = 120
        '
        'frmShowSplitInvoices
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(567, 527)
        Me.Controls.Add(Me.SplitInvoicesList)
        Me.MinimizeBox = False
        Me.Name = "frmShowSplitInvoices"
        Me.ShowIcon = False
        Me.Text = "Split Invoices"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitInvoicesList As System.Windows.Forms.ListView
    Friend WithEvents colDocid As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColFlowStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColOwner As System.Windows.Forms.ColumnHeader
    Friend WithEvents colInvoiceNo As System.Windows.Forms.ColumnHeader
End Class
