<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctrlCBOSelectFlow
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.CboFlow = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnFlow = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnAddFlow = New System.Windows.Forms.Button()
        Me.txtReadonly = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cboFlowGroup = New System.Windows.Forms.ComboBox()
        CType(Me.CboFlow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.txtReadonly, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CboFlow
        '
        Me.CboFlow.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.CboFlow.ContextMenuStrip = Me.ContextMenuStrip1
        Me.CboFlow.Dock = System.Windows.Forms.DockStyle.Top
        Me.CboFlow.Location = New System.Drawing.Point(100, 21)
        Me.CboFlow.Name = "CboFlow"
        Me.CboFlow.Size = New System.Drawing.Size(428, 21)
        Me.CboFlow.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnUpdate})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(123, 26)
        '
        'btnUpdate
        '
        Me.btnUpdate.Image = My.Resources.Resources.RepeatHS
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(122, 22)
        Me.btnUpdate.Text = "__Update"
        '
        'btnFlow
        '
        Me.btnFlow.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFlow.Location = New System.Drawing.Point(576, 0)
        Me.btnFlow.Name = "btnFlow"
        Me.btnFlow.Size = New System.Drawing.Size(24, 154)
        Me.btnFlow.TabIndex = 2
        Me.btnFlow.TabStop = False
        Me.btnFlow.Text = "..."
        Me.btnFlow.UseVisualStyleBackColor = True
        Me.btnFlow.Visible = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnRefresh.Image = My.Resources.Resources.RepeatHS
        Me.btnRefresh.Location = New System.Drawing.Point(528, 0)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(24, 154)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.TabStop = False
        Me.btnRefresh.UseVisualStyleBackColor = True
        Me.btnRefresh.Visible = False
        '
        'btnAddFlow
        '
        Me.btnAddFlow.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAddFlow.Location = New System.Drawing.Point(552, 0)
        Me.btnAddFlow.Name = "btnAddFlow"
        Me.btnAddFlow.Size = New System.Drawing.Size(24, 154)
        Me.btnAddFlow.TabIndex = 4
        Me.btnAddFlow.TabStop = False
        Me.btnAddFlow.Text = "+"
        Me.btnAddFlow.UseVisualStyleBackColor = True
        '
        'txtReadonly
        '
        Appearance1.BackColor = System.Drawing.Color.LightSteelBlue
        Appearance1.ForeColor = System.Drawing.Color.Black
        Me.txtReadonly.Appearance = Appearance1
        Me.txtReadonly.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtReadonly.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtReadonly.ForeColor = System.Drawing.Color.Black
        Me.txtReadonly.Location = New System.Drawing.Point(0, 0)
        Me.txtReadonly.Name = "txtReadonly"
        Me.txtReadonly.ReadOnly = True
        Me.txtReadonly.Size = New System.Drawing.Size(528, 21)
        Me.txtReadonly.TabIndex = 5
        Me.txtReadonly.Visible = False
        '
        'cboFlowGroup
        '
        Me.cboFlowGroup.Dock = System.Windows.Forms.DockStyle.Left
        Me.cboFlowGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFlowGroup.DropDownWidth = 200
        Me.cboFlowGroup.FormattingEnabled = True
        Me.cboFlowGroup.Location = New System.Drawing.Point(0, 21)
        Me.cboFlowGroup.Name = "cboFlowGroup"
        Me.cboFlowGroup.Size = New System.Drawing.Size(100, 21)
        Me.cboFlowGroup.TabIndex = 6
        Me.cboFlowGroup.Visible = False
        '
        'ctrlCBOSelectFlow
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.CboFlow)
        Me.Controls.Add(Me.cboFlowGroup)
        Me.Controls.Add(Me.txtReadonly)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnAddFlow)
        Me.Controls.Add(Me.btnFlow)
        Me.Name = "ctrlCBOSelectFlow"
        Me.Size = New System.Drawing.Size(600, 154)
        CType(Me.CboFlow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.txtReadonly, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CboFlow As New Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents btnUpdate As ToolStripMenuItem
    Friend WithEvents btnFlow As Button
    Friend WithEvents btnRefresh As Button
    Friend WithEvents btnAddFlow As Button
    Friend WithEvents txtReadonly As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboFlowGroup As ComboBox
End Class
