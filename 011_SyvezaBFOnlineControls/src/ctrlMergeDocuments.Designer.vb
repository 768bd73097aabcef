<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlMergeDocuments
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
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lw = New System.Windows.Forms.ListView()
        Me.colDocid = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCreated = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCreditorNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCreditor = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colInvoiceNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colInvoiceDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCreditNote = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ctDoc = New Syveza.BFOnline.Controls.ctrldocument()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtDocumentFilter = New DevExpress.XtraEditors.TextEdit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.txtDocumentFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.AutoSize = True
        Me.btnOk.Location = New System.Drawing.Point(857, 497)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 9
        Me.btnOk.Text = "_OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lw
        '
        Me.lw.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDocid, Me.colCreated, Me.colCreditorNo, Me.colCreditor, Me.colInvoiceNo, Me.colInvoiceDate, Me.colAmount, Me.colCreditNote})
        Me.lw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lw.FullRowSelect = True
        Me.lw.GridLines = True
        Me.lw.HideSelection = False
        Me.lw.Location = New System.Drawing.Point(0, 0)
        Me.lw.MultiSelect = False
        Me.lw.Name = "lw"
        Me.lw.Size = New System.Drawing.Size(465, 462)
        Me.lw.TabIndex = 1
        Me.lw.UseCompatibleStateImageBehavior = False
        Me.lw.View = System.Windows.Forms.View.Details
        '
        'colDocid
        '
        Me.colDocid.Text = "_ID"
        '
        'colCreated
        '
        Me.colCreated.Text = "_Created"
        Me.colCreated.Width = 105
        '
        'colCreditorNo
        '
        Me.colCreditorNo.Text = "_CreditorNo"
        Me.colCreditorNo.Width = 120
        '
        'colCreditor
        '
        Me.colCreditor.Text = "_Creditor"
        Me.colCreditor.Width = 99
        '
        'colInvoiceNo
        '
        Me.colInvoiceNo.Text = "_InvoiceNo"
        '
        'colInvoiceDate
        '
        Me.colInvoiceDate.Text = "_InvoiceDate"
        '
        'colAmount
        '
        Me.colAmount.Text = "_Amount"
        '
        'colCreditNote
        '
        Me.colCreditNote.Text = "_CreditNote"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 29)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lw)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ctDoc)
        Me.SplitContainer1.Size = New System.Drawing.Size(935, 462)
        Me.SplitContainer1.SplitterDistance = 465
        Me.SplitContainer1.TabIndex = 10
        '
        'ctDoc
        '
        Me.ctDoc.AutoSize = True
        Me.ctDoc.BackColor = System.Drawing.SystemColors.Window
        Me.ctDoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctDoc.Displaymode = Syveza.BFOnline.Controls.DisplayMode.Normal
        Me.ctDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctDoc.Location = New System.Drawing.Point(0, 0)
        Me.ctDoc.Name = "ctDoc"
        Me.ctDoc.Size = New System.Drawing.Size(466, 462)
        Me.ctDoc.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(776, 497)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "_CANCEL"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtDocumentFilter
        '
        Me.txtDocumentFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDocumentFilter.Location = New System.Drawing.Point(3, 3)
        Me.txtDocumentFilter.Name = "txtDocumentFilter"
        Me.txtDocumentFilter.Size = New System.Drawing.Size(928, 20)
        Me.txtDocumentFilter.TabIndex = 12
        '
        'ctrlMergeDocuments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtDocumentFilter)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "ctrlMergeDocuments"
        Me.Size = New System.Drawing.Size(935, 523)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.txtDocumentFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As Button
    Friend WithEvents lw As ListView
    Friend WithEvents colDocid As ColumnHeader
    Friend WithEvents colCreated As ColumnHeader
    Friend WithEvents colCreditorNo As ColumnHeader
    Friend WithEvents colCreditor As ColumnHeader
    Friend WithEvents colInvoiceNo As ColumnHeader
    Friend WithEvents colInvoiceDate As ColumnHeader
    Friend WithEvents colAmount As ColumnHeader
    Friend WithEvents colCreditNote As ColumnHeader
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents ctDoc As ctrldocument
    Friend WithEvents btnCancel As Button
    Friend WithEvents txtDocumentFilter As DevExpress.XtraEditors.TextEdit
End Class
