' Builds one ctrlListFieldSetup row per column of the "kontering" list profile and stacks the rows
' in PanelFeatures. FieldList holds the column order, and _Controls holds the rows in the same
' order. When a row raises its up or down event, the column swaps places in FieldList with its
' neighbour, wrapping at the ends. The two rows then trade their Field values, so the display
' follows the new order. LoadFields must run before any event arrives.
Imports Syveza.Entities
Public Class ctrlListFieldsSetup
    Dim AccountingProfile As ListProfile = Nothing
    Private FieldList As List(Of ListColumn)
    Private _Controls As New List(Of Control)

    Public Sub Initialize()
        LoadFields()
    End Sub

    Public Sub LoadFields()
        AccountingProfile = SharedSession.Session.ListProfiles.Item("kontering")
        FieldList = New List(Of ListColumn)
        Dim top As Integer = 0
        For Each lfield As ListColumn In AccountingProfile.ListColumns
            Dim ctrl As New ctrlListFieldSetup
            AddHandler ctrl.onVisibleIndexDown, AddressOf ctrl_VisibleIndexDown
            AddHandler ctrl.onVisibleIndexUp, AddressOf ctrl_VisibleIndexUp
            ctrl.Field = lfield
            Me.PanelFeatures.Controls.Add(ctrl)
            ' Rows are placed by position times row height, so the third row (top = 2) sits at 2 *
            ' Height.
            ctrl.Top = (top * ctrl.Height)
            ctrl.Visible = True
            _Controls.Add(ctrl)
            FieldList.Add(lfield)
            top += 1
        Next
    End Sub

    ''' <summary>
    ''' The rows themselves never move; the two rows found by ColumnName trade columns, so each
    ''' shows the other's field.
    ''' </summary>
    Private Sub ReloadFields(sourceField As ListColumn, destField As ListColumn)
        Dim src As ctrlListFieldSetup = Nothing
        Dim dst As ctrlListFieldSetup = Nothing
        For Each fSetup As ctrlListFieldSetup In _Controls
            If fSetup.Field.ColumnName = sourceField.ColumnName Then src = fSetup
            If fSetup.Field.ColumnName = destField.ColumnName Then dst = fSetup
        Next
        If src IsNot Nothing And dst IsNot Nothing Then
            src.Field = destField
            dst.Field = sourceField
        End If
    End Sub

    Public Sub ctrl_VisibleIndexDown(field As Entities.ListColumn)
        Dim idx As Integer = GetIndexForColumn(field)
        ' With three fields, moving index 2 down wraps to index 0, so the last and first columns
        ' swap.
        Dim destField As ListColumn = FieldList(getNextIndex(idx))
        FieldList(idx) = destField
        FieldList(getNextIndex(idx)) = field
        ReloadFields(field, destField)
    End Sub

    Public Function getNextIndex(curIndex As Integer) As Integer
        If curIndex = FieldList.Count - 1 Then Return 0 Else Return curIndex + 1
    End Function

    Public Function getPrevIndex(curIndex As Integer) As Integer
        If curIndex = 0 Then Return FieldList.Count - 1 Else Return curIndex - 1
    End Function

    Public Function GetIndexForColumn(col As ListColumn) As Integer
        For i = 0 To FieldList.Count - 1
            If FieldList(i).ColumnName = col.ColumnName Then Return i
        Next
        ' Returns -1 when no entry has a matching ColumnName.
        Return -1
    End Function


    Public Sub ctrl_VisibleIndexUp(field As Entities.ListColumn)
        Dim idx As Integer = GetIndexForColumn(field)
        ' At index 0 the previous index wraps to the last one, so the first and last columns swap.
        Dim destField As ListColumn = FieldList(getPrevIndex(idx))
        FieldList(idx) = destField
        FieldList(getPrevIndex(idx)) = field
        ReloadFields(field, destField)
    End Sub
End Class
