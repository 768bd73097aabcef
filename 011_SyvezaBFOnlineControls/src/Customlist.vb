' Wraps a DataGridView (dg) in a user control that passes its data source through and re-raises
' cell and row entry as events carrying the entered cell. Grid-wide settings pass straight to dg,
' while per-column settings come from GridColumn entries matched to grid columns by name. That
' list is applied only when a data source is already bound, so DataSource must be set before
' GridColumns.
Imports System.Windows.Forms

''' <summary>
''' Користувальницький список строки в якому задаєтся як рядок користувач-поле
''' </summary>
Public Class Customlist
#Region "Events"
    Public Event onCellEnter(ByVal Cell As DataGridViewCell)
    ''' <summary>
    ''' Raised from dg.RowEnter; it carries the single cell at the event's row and column, not the
    ''' whole row.
    ''' </summary>
    Public Event onRowEnter(ByVal Cell As DataGridViewCell)
#End Region

#Region "Конструктор класа"
    Public Sub New()
        ' Этот вызов является обязательным для конструктора форм Windows Forms.
        InitializeComponent()
        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
    End Sub
#End Region

#Region "Public Член интерфейса"

    Public ReadOnly Property Grid() As DataGridView
        Get
            Return dg
        End Get
    End Property

    Public Property DataSource() As Object
        Get
            Return dg.DataSource
        End Get
        Set(ByVal value As Object)
            dg.DataSource = value
        End Set
    End Property

#Region "dg_Виклики подій для обробки"

    Private Sub dg_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellEnter
        Try
            ' Any failure here is rethrown as a plain Exception prefixed with this method's name,
            ' keeping only the message text.
            RaiseEvent onCellEnter(dg.Rows(e.RowIndex).Cells(e.ColumnIndex))
        Catch ex As Exception
            Throw New Exception("Controls.Customlist.dg_CellEnter():" + ex.Message)
        End Try
    End Sub

    Private Sub dg_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.RowEnter
        Try
            RaiseEvent onRowEnter(dg.Rows(e.RowIndex).Cells(e.ColumnIndex))
        Catch ex As Exception
            Throw New Exception("Controls.Customlist.dg_RowEnter():" + ex.Message)
        End Try
    End Sub

#End Region

#End Region

#Region "Public Properties, Використовуються Для налаштвання користувальницького списка в цілому"


#Region "Властивості: Рядки, поля і їх водробиці"

    ''' <summary>
    ''' Holds the last list applied through GridColumns; stays Nothing until a list is set while a
    ''' data source is bound.
    ''' </summary>
    Private _GridColumns As List(Of GridColumn)


    ''' <summary>
    ''' Встановлює параметри полів в гриді (заголовки, порядок відображення)
    ''' </summary>
    ''' <remarks>Встановлюється для DataSource типу DataTable</remarks>
    Public Property GridColumns() As List(Of GridColumn)
        Get
            Return _GridColumns
        End Get
        Set(ByVal value As List(Of GridColumn))
            ' With no data source bound the whole assignment is ignored, so the getter keeps
            ' returning the previous list.
            If Not dg.DataSource Is Nothing Then

                _GridColumns = value
                For Each DC As GridColumn In _GridColumns
                    Try
                        ' Each entry is matched by ColumnName; a name with no matching grid column
                        ' fails here, and the rethrow stops the loop, leaving earlier entries
                        ' already applied.
                        dg.Columns(DC.ColumnName).HeaderText = DC.GridColumnLabel
                        dg.Columns(DC.ColumnName).DisplayIndex = DC.DisplayIndex
                        dg.Columns(DC.ColumnName).ReadOnly = DC.ReadOnly
                        ' The value type comes from the entry's data-kind mapping, e.g. a Date
                        ' entry gives System.DateTime and an unset one gives String.
                        dg.Columns(DC.ColumnName).ValueType = DC.GridColumnDataTypeToType
                        dg.Columns(DC.ColumnName).CellTemplate.ErrorText = DC.ErrorText
                        dg.Columns(DC.ColumnName).CellTemplate.ReadOnly = DC.ReadOnly
                        ' Null cell values are shown as empty text, and wrapping is turned off so
                        ' text is not broken onto further lines.
                        dg.Columns(DC.ColumnName).CellTemplate.Style.NullValue = String.Empty
                        dg.Columns(DC.ColumnName).CellTemplate.Style.WrapMode = DataGridViewTriState.False
                    Catch ex As Exception
                        Throw New Exception("Controls.CustomList.GridColumns.Set():" + ex.Message, ex)
                    End Try
                Next

            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Визначає чи має відображатись сітка (Значення: True\False)
    ''' </summary>
    Public Property ShowGrid() As Boolean
        Get
            Return dg.Visible
        End Get
        Set(ByVal value As Boolean)
            dg.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Визначає чи Є сітка тількі Для читання
    ''' </summary>
    Public Property [ReadOnly]() As Boolean
        Get
            Return dg.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            dg.ReadOnly = value
        End Set
    End Property
    ''' <summary>
    ''' Ustanovlyuvannia polozhennya elementiv mizh soboyu v DataGrid
    ''' </summary>
    Public Property GridAutoSizeMode() As System.Windows.Forms.DataGridViewAutoSizeColumnMode
        Get
            Return dg.AutoSizeColumnsMode
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridViewAutoSizeColumnMode)
            dg.AutoSizeColumnsMode = value
        End Set
    End Property
#End Region

End Class
