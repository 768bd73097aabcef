<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSuperSearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSuperSearch))
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSearchTime = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.cboResults = New System.Windows.Forms.ComboBox()
        Me.lblRows = New System.Windows.Forms.Label()
        Me.ctFields = New Syveza.BFOnline.Controls.ctrlSuperSearchFields()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabResult = New System.Windows.Forms.TabPage()
        Me.TabDocument = New System.Windows.Forms.TabPage()
        Me.ctDoc = New Syveza.BFOnline.Controls.ctrldocument()
        Me.TabNotes = New System.Windows.Forms.TabPage()
        Me.ctNotes = New Syveza.BFOnline.Controls.ctrlNotes()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabResult.SuspendLayout()
        Me.TabDocument.SuspendLayout()
        Me.TabNotes.SuspendLayout()
        Me.SuspendLayout()
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.AllowUserToResizeRows = False
        Me.dg.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg.Location = New System.Drawing.Point(3, 3)
        Me.dg.MultiSelect = False
        Me.dg.Name = "dg"
        Me.dg.ReadOnly = True
        Me.dg.RowHeadersVisible = False
        Me.dg.RowTemplate.Height = 18
        Me.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg.Size = New System.Drawing.Size(815, 423)
        Me.dg.TabIndex = 6
        Me.dg.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(742, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "_Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSearchTime)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 557)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(829, 43)
        Me.Panel1.TabIndex = 9
        '
        'lblSearchTime
        '
        Me.lblSearchTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSearchTime.AutoSize = True
        Me.lblSearchTime.Location = New System.Drawing.Point(4, 15)
        Me.lblSearchTime.Name = "lblSearchTime"
        Me.lblSearchTime.Size = New System.Drawing.Size(39, 13)
        Me.lblSearchTime.TabIndex = 8
        Me.lblSearchTime.Text = "Label1"
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(753, 6)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 10
        Me.btnSearch.Text = "_Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'cboResults
        '
        Me.cboResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboResults.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboResults.FormattingEnabled = True
        Me.cboResults.Items.AddRange(New Object() {"10", "50", "100", "200"})
        Me.cboResults.Location = New System.Drawing.Point(753, 35)
        Me.cboResults.Name = "cboResults"
        Me.cboResults.Size = New System.Drawing.Size(75, 21)
        Me.cboResults.TabIndex = 11
        '
        'lblRows
        '
        Me.lblRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRows.Location = New System.Drawing.Point(670, 35)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(78, 21)
        Me.lblRows.TabIndex = 13
        Me.lblRows.Text = "_Rows"
        Me.lblRows.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ctFields
        '
        Me.ctFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctFields.Location = New System.Drawing.Point(3, 3)
        Me.ctFields.Name = "ctFields"
        Me.ctFields.Padding = New System.Windows.Forms.Padding(5)
        Me.ctFields.Size = New System.Drawing.Size(829, 99)
        Me.ctFields.TabIndex = 8
        Me.ctFields.VisibleControlsCount = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabResult)
        Me.TabControl1.Controls.Add(Me.TabDocument)
        Me.TabControl1.Controls.Add(Me.TabNotes)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 102)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(829, 455)
        Me.TabControl1.TabIndex = 14
        '
        'TabResult
        '
        Me.TabResult.Controls.Add(Me.dg)
        Me.TabResult.Location = New System.Drawing.Point(4, 22)
        Me.TabResult.Name = "TabResult"
        Me.TabResult.Padding = New System.Windows.Forms.Padding(3)
        Me.TabResult.Size = New System.Drawing.Size(821, 429)
        Me.TabResult.TabIndex = 0
        Me.TabResult.Text = "_SearchResult"
        Me.TabResult.UseVisualStyleBackColor = True
        '
        'TabDocument
        '
        Me.TabDocument.Controls.Add(Me.ctDoc)
        Me.TabDocument.Location = New System.Drawing.Point(4, 22)
        Me.TabDocument.Name = "TabDocument"
        Me.TabDocument.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDocument.Size = New System.Drawing.Size(821, 429)
        Me.TabDocument.TabIndex = 1
        Me.TabDocument.Text = "_Document"
        Me.TabDocument.UseVisualStyleBackColor = True
        '
        'ctDoc
        '
        Me.ctDoc.BackColor = System.Drawing.SystemColors.Window
        Me.ctDoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctDoc.Displaymode = Syveza.BFOnline.Controls.DisplayMode.Normal
        Me.ctDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctDoc.Location = New System.Drawing.Point(3, 3)
        Me.ctDoc.Name = "ctDoc"
        Me.ctDoc.Size = New System.Drawing.Size(815, 423)
        Me.ctDoc.TabIndex = 0
        '
        'TabNotes
        '
        Me.TabNotes.Controls.Add(Me.ctNotes)
        Me.TabNotes.Location = New System.Drawing.Point(4, 22)
        Me.TabNotes.Name = "TabNotes"
        Me.TabNotes.Padding = New System.Windows.Forms.Padding(3)
        Me.TabNotes.Size = New System.Drawing.Size(821, 429)
        Me.TabNotes.TabIndex = 2
        Me.TabNotes.Text = "_Notes"
        Me.TabNotes.UseVisualStyleBackColor = True
        '
        'ctNotes
        '
        Me.ctNotes.AllowNewNotes = True
        Me.ctNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctNotes.Location = New System.Drawing.Point(3, 3)
        Me.ctNotes.Name = "ctNotes"
        Me.ctNotes.Padding = New System.Windows.Forms.Padding(3)
        Me.ctNotes.Regarding = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.ctNotes.Size = New System.Drawing.Size(815, 423)
        Me.ctNotes.TabIndex = 0
        Me.ctNotes.ViewStyle = Syveza.BFOnline.Controls.ctrlNotes.NoteViewStyle.Normal
        '
        'frmSuperSearch
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(835, 603)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblRows)
        Me.Controls.Add(Me.cboResults)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ctFields)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(697, 509)
        Me.Name = "frmSuperSearch"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSuperSearch"
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabResult.ResumeLayout(False)
        Me.TabDocument.ResumeLayout(False)
        Me.TabNotes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ctFields As Syveza.BFOnline.Controls.ctrlSuperSearchFields
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents cboResults As System.Windows.Forms.ComboBox
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents lblSearchTime As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabResult As System.Windows.Forms.TabPage
    Friend WithEvents TabDocument As System.Windows.Forms.TabPage
    Friend WithEvents ctDoc As Syveza.BFOnline.Controls.ctrldocument
    Friend WithEvents TabNotes As System.Windows.Forms.TabPage
    Friend WithEvents ctNotes As Syveza.BFOnline.Controls.ctrlNotes
End Class
