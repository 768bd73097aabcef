Imports Syveza.Entities.Tasks

Namespace Entities

    Public Class TaskList
        Private _TaskItems As List(Of TaskListItem)
        ''' <summary>
        ''' The job whose tasks are listed. Guid.Empty means no job has been chosen yet.
        ''' </summary>
        Private _JobId As Guid = Guid.Empty
        Private _session As Session

        Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        Public Property JobId() As Guid
            Get
                Return _JobId
            End Get
            Set(ByVal Value As Guid)
                ' Assigning the current value again does nothing. A new value reloads the task
                ' list from the database at once.
                Dim changed As Boolean = Not Value = _JobId
                _JobId = Value
                If changed Then
                    loadTaskListItems()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reloads from the database on every call, so each call returns a freshly built list.
        ''' Until a non-empty JobId has been set, no list exists and the result is Nothing.
        ''' </summary>
        Public Function Items() As List(Of TaskListItem)
            loadTaskListItems()
            Return _TaskItems
        End Function

        ''' <summary>
        ''' Removes the item from the cached list if present, then has the item delete its own
        ''' stored task data.
        ''' </summary>
        Public Sub Delete(ByVal Item As TaskListItem)
            If _TaskItems.Contains(Item) Then _TaskItems.Remove(Item)
            Item.Delete()
        End Sub

        ''' <summary>
        ''' Adds the item to the cache if it is missing, then writes it through p_Tasks_Save. The
        ''' job written is this list's JobId, not the item's own JobId property.
        ''' </summary>
        Public Sub Save(ByVal Item As TaskListItem)
            Try
                If _TaskItems.Contains(Item) = False Then _TaskItems.Add(Item)

                Dim sp(4) As SqlClient.SqlParameter
                sp(0) = New SqlClient.SqlParameter
                With sp(0)
                    .DbType = DbType.Guid
                    .ParameterName = "@Id"
                    .Value = Item.Id
                End With
                sp(1) = New SqlClient.SqlParameter
                With sp(1)
                    .DbType = DbType.Guid
                    .ParameterName = "@JobId"
                    .Value = _JobId
                End With

                sp(2) = New SqlClient.SqlParameter
                With sp(2)
                    .DbType = DbType.Guid
                    .ParameterName = "@TaskId"
                    .Value = Item.TaskId
                End With
                sp(3) = New SqlClient.SqlParameter
                With sp(3)
                    .DbType = DbType.Int16
                    .ParameterName = "@TaskType"
                    ' The TaskType enum is stored as its integer value.
                    .Value = CInt(Item.TaskType)
                End With
                sp(4) = New SqlClient.SqlParameter
                With sp(4)
                    .DbType = DbType.Int16
                    .ParameterName = "@TaskIndex"
                    .Value = Item.TaskIndex
                End With

                _session.Invoices.ExecuteSp("p_Tasks_Save", sp)
            Catch ex As Exception
                ' The item Id is put in the message, and the original error is kept as the inner
                ' exception.
                Throw New Exception("Tasklist.Save(itemid:" & Item.Id.ToString & "):" & ex.Message, ex)
            End Try
        End Sub

        Private Sub loadTaskListItems()
            Try
                If _JobId.Equals(Guid.Empty) Then Exit Sub
                _TaskItems = New List(Of TaskListItem)

                Dim sp(0) As SqlClient.SqlParameter
                sp(0) = New SqlClient.SqlParameter
                With sp(0)
                    .DbType = DbType.Guid
                    .ParameterName = "@JobId"
                    .Value = _JobId
                End With

                ' Rows are mapped by column name. A Nothing DataSet leaves the newly created list
                ' empty.
                Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Tasks_Get", sp)
                If Not (ds Is Nothing) Then
                    For Each r As DataRow In ds.Tables(0).Rows
                        Dim t As New TaskListItem(_session)
                        With t
                            .Id = r("Id")
                            .JobId = r("JobId")
                            .TaskId = r("TaskId")
                            .TaskIndex = r("TaskIndex")
                            .TaskType = r("TaskType")
                        End With
                        _TaskItems.Add(t)
                    Next
                End If
            Catch ex As Exception
                Throw New Exception("LoadTaskListItems():" & ex.Message, ex)
            End Try
        End Sub
    End Class

End Namespace
