Imports Syveza.BFOnline
Imports Syveza.BFOnline.Controls.DocumentList
Imports Syveza.Entities

''' <summary>
''' Partial class that is a Datalist surface of BFOnline portal
''' </summary>
''' <remarks>
''' This class contains generic implementation for lists of 
''' document utilities. 
''' </remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ctrlDataList
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Member variables"
    ''' <summary>
    ''' ReadOnly fixes only the array reference, which can be assigned just here or in a
    ''' constructor. The array's elements can still be replaced at any time.
    ''' </summary>
    Private ReadOnly Flows() As Image                                   ' Flow status images

    ''' <summary>
    ''' As with Flows, only the array reference is fixed, not the images it holds.
    ''' </summary>
    Private ReadOnly Marks() As Image                                   ' Mark images

    Dim ds As System.Data.DataSet                                       ' Data set of data source for DataTable
    Private _CurrentMenuItem As TreeMenuItem

#End Region

End Class
