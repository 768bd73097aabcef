''' <summary>
''' Grid where Tab and Enter jump over read-only cells to the next editable one.
''' </summary>
Public Class CustomDataGridView
    Inherits DataGridView

    ''' <summary>
    ''' Always returns True, so the key counts as handled even when no editable cell is found. Key
    ''' keeps its modifiers when passed on.
    ''' </summary>
    Private Function CustomProcessTabKey(ByVal Key As Keys) As Boolean
        Dim CurrentActiveCell As DataGridViewCell = Me.CurrentCell
        Dim NextCell As DataGridViewCell = Nothing
        Do
            ' We manually process the tab key and put the focus on
            ' the next cell by setting CurrentCell
            Me.ProcessTabKey(Key)
            ' If the focus is moved then the current cell should change
            ' to the next editable cell
            If Me.CurrentCell Is NextCell OrElse Me.CurrentCell Is Nothing Then
                ' If there is no next editable cell found then we
                ' end up here where we revert the focus back to
                ' the current cell.
                If CurrentActiveCell IsNot Nothing Then
                    Me.CurrentCell = CurrentActiveCell
                End If
                Return True
            End If
            NextCell = Me.CurrentCell
            ' Loop until the current cell is not readonly.
            ' The NextCell = CurrentCell will prevent infinite loop if there 
            ' are no next editable cell found and you wish to stay on the same cell
        Loop While Me.CurrentCell.ReadOnly
        Return True
    End Function

    Protected Overrides Function ProcessDataGridViewKey(ByVal Argument As KeyEventArgs) As Boolean
        ' Enter is treated like Tab, so it moves sideways instead of down.
        If Argument.KeyCode = Keys.Return OrElse Argument.KeyCode = Keys.Tab Then
            ' Pressed tab key then do CUSTOM tabs
            Return CustomProcessTabKey(Argument.KeyData)
        Else
            ' other keys just go normal
            Return MyBase.ProcessDataGridViewKey(Argument)
        End If
    End Function

    ''' <summary>
    ''' Both key entry points are overridden so Tab and Enter take the same path whether or not a
    ''' cell editor has focus.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal Key As Keys) As Boolean
        If Key = Keys.Return OrElse Key = Keys.Tab Then
            ' Pressed tab key then do CUSTOM tabs
            Return CustomProcessTabKey(Key)
        Else
            ' other keys just go normal
            Return MyBase.ProcessDialogKey(Key)
        End If
    End Function

End Class
