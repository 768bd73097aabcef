' Declares the designer-generated fields of a menu user control that also implements
' IAppUpdatable. These are menu items wired with WithEvents, a support link string, a focus-change
' event, a display style and a working-form reference.
Imports Infragistics.Win
Imports Syveza.BFOnline.Library
Imports Syveza.BFOnline
Imports Syveza.BFOnline.My.Resources
Imports Syveza.BFOnline.OIONotification
Imports Syveza.BFOnline.Controls.DocumentList
Imports Syveza.BatchFlow4.Controls.DocumentUtils
Imports Syveza.BatchFlow4.Updater
Imports Syveza.BatchFlow.Accounting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctrlMainMenu
    Inherits System.Windows.Forms.UserControl
    Implements IAppUpdatable

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these items' events; the Friend items are reachable
    ''' from the whole assembly, while this first one stays Private.
    ''' </summary>
    Private WithEvents EditListFieldsToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPleoUpload As ToolStripMenuItem
    Friend WithEvents btnNovemberFirst As ToolStripMenuItem
    Friend WithEvents NovemberFirstAdministrationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CustomerInformationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents PeriodeLukDatoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Updates As ToolStripMenuItem
    Friend WithEvents ListTemplateViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ListTemplateAddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewsletterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FeedbackToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MatchAdministrationToolstripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level makes this Private, and it stays Nothing until assigned.
    ''' </summary>
    Dim _supportLink As String

#Region "Events"

    ''' <summary>
    ''' The delegate type SetFocusedControlEventHandler fixes the signature every subscriber must
    ''' match.
    ''' </summary>
    Public Event SetFocusedControl As SetFocusedControlEventHandler
#End Region

#Region "Private variables"

    Private _displayStyle As MenuDisplayStyle


    ''' <summary>
    ''' Stays Nothing until a frmWorking instance is assigned.
    ''' </summary>
    Private _WorkerForm As frmWorking

#End Region

End Class
