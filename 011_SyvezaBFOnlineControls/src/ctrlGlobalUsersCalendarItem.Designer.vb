<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGlobalUsersCalendarItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLocation = New System.Windows.Forms.Label
        Me.lblEnd = New System.Windows.Forms.Label
        Me.lblStart = New System.Windows.Forms.Label
        Me.lblSubject = New System.Windows.Forms.Label
        Me.lblDb = New System.Windows.Forms.Label
        Me.pbVCard = New System.Windows.Forms.PictureBox
        Me.lblDaysToGo = New System.Windows.Forms.Label
        CType(Me.pbVCard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Location = New System.Drawing.Point(11, 31)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(48, 13)
        Me.lblLocation.TabIndex = 2
        Me.lblLocation.Text = "(Hillerød)"
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(114, 18)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(91, 13)
        Me.lblEnd.TabIndex = 1
        Me.lblEnd.Text = "10-10-2010 18:00"
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(11, 18)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(91, 13)
        Me.lblStart.TabIndex = 0
        Me.lblStart.Text = "10-10-2010 15:00"
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubject.Location = New System.Drawing.Point(11, 3)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(101, 13)
        Me.lblSubject.TabIndex = 4
        Me.lblSubject.Text = "Bestyrelsesmøde"
        '
        'lblDb
        '
        Me.lblDb.AutoSize = True
        Me.lblDb.ForeColor = System.Drawing.Color.DimGray
        Me.lblDb.Location = New System.Drawing.Point(11, 45)
        Me.lblDb.Name = "lblDb"
        Me.lblDb.Size = New System.Drawing.Size(48, 13)
        Me.lblDb.TabIndex = 5
        Me.lblDb.Text = "(Hillerød)"
        '
        'pbVCard
        '
        Me.pbVCard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbVCard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbVCard.Image = Global.Syveza.BFOnline.Controls.My.Resources.Resources.CalendarVCAL2
        Me.pbVCard.Location = New System.Drawing.Point(383, 3)
        Me.pbVCard.Name = "pbVCard"
        Me.pbVCard.Size = New System.Drawing.Size(18, 16)
        Me.pbVCard.TabIndex = 6
        Me.pbVCard.TabStop = False
        '
        'lblDaysToGo
        '
        Me.lblDaysToGo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDaysToGo.ForeColor = System.Drawing.Color.DarkGray
        Me.lblDaysToGo.Location = New System.Drawing.Point(338, 3)
        Me.lblDaysToGo.Name = "lblDaysToGo"
        Me.lblDaysToGo.Size = New System.Drawing.Size(39, 16)
        Me.lblDaysToGo.TabIndex = 7
        Me.lblDaysToGo.Text = "( 2 )"
        Me.lblDaysToGo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ctrlGlobalUsersCalendarItem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lblDaysToGo)
        Me.Controls.Add(Me.pbVCard)
        Me.Controls.Add(Me.lblDb)
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.lblStart)
        Me.Name = "ctrlGlobalUsersCalendarItem"
        Me.Size = New System.Drawing.Size(404, 63)
        CType(Me.pbVCard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents lblDb As System.Windows.Forms.Label
    Friend WithEvents pbVCard As System.Windows.Forms.PictureBox
    Friend WithEvents lblDaysToGo As System.Windows.Forms.Label

End Class
