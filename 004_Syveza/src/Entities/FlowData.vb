' Loads one workflow instance record through the session's p_GetFlow procedure and exposes it as
' read-only values. The constructor taking only a session leaves every field at its initializer.
' The constructor taking an id fills the fields through LoadFlow, which is the only place besides
' the initializers where they change.
Imports Syveza.Invoices.Helpers
Namespace Entities
Public Class FlowData
    Private _session As Session
    Private _Id As Guid = Guid.Empty
    Private _FlowProfileId As Guid
    Private _DocumentId As Guid = Guid.Empty
    Private _Created As Date
    Private _Ended As Date
    Private _endResult As FlowStatus
    Private _CurrentStep As Integer = 0
    Private _FlowVersion As Integer = 0

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Sub New(ByRef ses As Session, ByVal id As Guid)
        _session = ses
        LoadFlow(id)
    End Sub

    ''' <summary>
    ''' Sets _Id before querying. If the id has no matching row, the row lookup below throws on the
    ''' empty table, but Id is already set by then.
    ''' </summary>
    Protected Overloads Sub LoadFlow(Id As Guid)
        _Id = Id

        Dim idStr As String = Id.ToString


        Dim Params(0) As SqlClient.SqlParameter


        Params(0) = New SqlClient.SqlParameter
        Params(0).DbType = DbType.Guid
        Params(0).ParameterName = "@FlowId"
        Params(0).Value = Id


        Dim ds As DataSet = _session.Invoices.ExecuteSp("p_GetFlow", Params)

        Dim r As DataRow = ds.Tables(0).Rows(0)

        _FlowProfileId = CType(r("FlowProfileId"), Guid)
        _DocumentId = CType(r("DocumentId"), Guid)
        _Created = CDate(r("Created"))
        ' A null Ended leaves the default Date value, and a null Endresult maps to
        ' FlowStatus.NotSet. The other columns are converted directly, so a null in any of them
        ' throws.
        If r("Ended").Equals(DBNull.Value) = False Then
            _Ended = CDate(r("Ended"))
        Else
            _Ended = Nothing
        End If

        If r("Endresult").Equals(DBNull.Value) = False Then
            ' The stored integer is cast to FlowStatus as it is, so a number with no matching
            ' member still becomes a FlowStatus value.
            _endResult = CType(CInt(r("Endresult")), FlowStatus)
        Else
            _endResult = FlowStatus.NotSet
        End If

        _CurrentStep = CInt(r("CurrentStep"))
        _FlowVersion = CInt(r("FlowVersion"))
    End Sub


    ReadOnly Property Id As Guid
        Get
            Return _Id
        End Get
    End Property

    ReadOnly Property FlowProfileId As Guid
        Get
            Return _FlowProfileId
        End Get
    End Property


    ReadOnly Property DocumentId As Guid
        Get
            Return _DocumentId
        End Get
    End Property

    ReadOnly Property Created As Date
        Get
            Return _Created
        End Get
    End Property
    ReadOnly Property Ended As Date
        Get
            Return _Ended
        End Get
    End Property

    ReadOnly Property EndResult As FlowStatus
        Get
            Return _endResult
        End Get
    End Property

    ReadOnly Property CurrentStep As Integer
        Get
            Return _CurrentStep
        End Get
    End Property

    ReadOnly Property FlowVersion As Integer
        Get
            Return _FlowVersion
        End Get
    End Property
End Class
End Namespace
