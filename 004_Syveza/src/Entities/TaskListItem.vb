Namespace Entities

    Public Class TaskListItem
        Private _Id As Guid = Guid.Empty
        Private _Jobid As Guid = Guid.Empty
        Private _TaskId As Guid = Guid.Empty
        Private _TaskType As TaskType
        Private _TaskIndex As Integer
        Private _Displayname As String = String.Empty
        Private _session As Session

        Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        ''' <summary>
        ''' Each ToString call goes through Displayname, which loads the email report from the
        ''' database again.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Displayname
        End Function

        Public Property Id() As Guid
            Get
                Return _Id
            End Get
            Set(ByVal Value As Guid)
                _Id = Value
            End Set
        End Property

        Public Property JobId() As Guid
            Get
                Return _Jobid
            End Get
            Set(ByVal Value As Guid)
                _Jobid = Value
            End Set
        End Property

        Public Property TaskId() As Guid
            Get
                Return _TaskId
            End Get
            Set(ByVal Value As Guid)
                _TaskId = Value
            End Set
        End Property

        Public Property TaskType() As TaskType
            Get
                Return _TaskType
            End Get
            Set(ByVal Value As TaskType)
                _TaskType = Value
            End Set
        End Property

        ''' <summary>
        ''' Only EmailReport tasks can be enabled. The value is the Active flag of the EmailReport
        ''' whose Id is TaskId, loaded anew on each read. Every other task type gives False.
        ''' </summary>
        Public ReadOnly Property Enabled() As Boolean
            Get
                Select Case _TaskType
                    Case TaskType.EmailReport
                        Dim emr As New Tasks.EmailReport(_session)
                        emr.Load(Me.TaskId)
                        Return emr.Active
                End Select

                Return False
            End Get
        End Property

        ''' <summary>
        ''' For an EmailReport task, this deletes the email-report record whose Id equals this
        ''' item's TaskId. Other task types delete nothing here.
        ''' </summary>
        Public Sub Delete()
            Select Case _TaskType
                Case TaskType.EmailReport
                    Dim sp(0) As SqlClient.SqlParameter
                    sp(0) = New SqlClient.SqlParameter
                    With sp(0)
                        .DbType = DbType.Guid
                        .ParameterName = "@Id"
                        .Value = Me.TaskId
                    End With
                    _session.Invoices.ExecuteSp("p_TaskEmailReport_Delete", sp)
            End Select
        End Sub

        ''' <summary>
        ''' Returns the name of the EmailReport loaded by TaskId, which is empty if no such record
        ''' is found. Other task types show "Error".
        ''' </summary>
        Public ReadOnly Property Displayname() As String
            Get
                Select Case _TaskType
                    Case TaskType.EmailReport
                        Dim emr As New Tasks.EmailReport(_session)
                        emr.Load(Me.TaskId)
                        Return emr.Name
                End Select

                Return "Error"
            End Get
        End Property

        Public Property TaskIndex() As Integer
            Get
                Return _TaskIndex
            End Get
            Set(ByVal Value As Integer)
                _TaskIndex = Value
            End Set
        End Property

    End Class

End Namespace
