' Holds an approval flow profile: its identity, approve, reject and minimum counts, a template
' flow Id, and the users in it, each with a FlowIndex. The user list loads lazily from the
' session's Flow service, keyed by the profile Id, the first time it is read. Id must therefore be
' set before Users is first read. Clone makes a shallow copy that shares fields such as the
' session and any loaded user list with the original.
Imports System.Data.SqlClient

Namespace Entities

    <Serializable()> _
    Public Class StepflowProfile
        Implements ICloneable

        Private _Id As Guid = Guid.Empty
        Private _Name As String = String.Empty
        Private _Description As String = String.Empty
        Private _Active As Boolean = False
        Private _StepFlowProfileType As StepFlowProfileType = StepFlowProfileType.StepFlow

        ''' <summary>
        ''' Nothing means not loaded yet; the Users getter fills it on demand.
        ''' </summary>
        Private _Users As List(Of StepFlowProfileUser) = Nothing
        Private _FinalApproveCount As Integer = 0
        Private _RejectCount As Integer = 0
        Private _MinFlowCount As Integer = 0
        Private _session As Session
        Private _flowTemplateId As Guid = Guid.Empty
        ''' <summary>
        ''' Set separately and never derived from Users, so it can differ from Users.Count.
        ''' </summary>
        Private _userCount As Integer
        Public Property GroupName As String = String.Empty
        Public Property Visible As Boolean = True

        Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        ''' <summary>
        ''' MemberwiseClone copies references. If the original has already loaded Users, the clone
        ''' shares that same list, and changes made through one are seen by the other. If not, each
        ''' loads its own list later.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone
        End Function

        Public Overrides Function ToString() As String
            Return _Name
        End Function

        Public Property UserCount() As Integer
            Get
                Return _userCount
            End Get
            Set(ByVal value As Integer)
                _userCount = value
            End Set
        End Property

        Public Property Users() As List(Of StepFlowProfileUser)
            Get
                ' Loads with the current _Id on the first read. Later changes to Id do not reload.
                ' Assigning Nothing through the setter makes the next read load again.
                If _Users Is Nothing Then _Users = _session.Flow.GetStepFlowProfileUsers(_Id)

                Return _Users
            End Get
            Set(value As List(Of StepFlowProfileUser))
                _Users = value
            End Set
        End Property

        Public Property Id() As Guid
            Get
                Return _Id
            End Get
            Set(ByVal Value As Guid)
                _Id = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Public Property Active() As Boolean
            Get
                Return _Active
            End Get
            Set(ByVal Value As Boolean)
                _Active = Value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal Value As String)
                _Description = Value
            End Set
        End Property


        Public Property StepFlowProfileType() As StepFlowProfileType
            Get
                Return _StepFlowProfileType
            End Get
            Set(ByVal Value As StepFlowProfileType)
                _StepFlowProfileType = Value
            End Set
        End Property


        Public Property FinalApproveCount() As Integer
            Get
                Return _FinalApproveCount
            End Get
            Set(ByVal Value As Integer)
                _FinalApproveCount = Value
            End Set
        End Property

        Public Property RejectCount() As Integer
            Get
                Return _RejectCount
            End Get
            Set(ByVal Value As Integer)
                _RejectCount = Value
            End Set
        End Property

        Public Property MinFlowCount() As Integer
            Get
                Return _MinFlowCount
            End Get
            Set(ByVal Value As Integer)
                _MinFlowCount = Value
            End Set
        End Property


        Public Property TemplateFlowId As Guid
            Get
                Return _flowTemplateId
            End Get
            Set(value As Guid)
                _flowTemplateId = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One member of a profile: the User and that user's FlowIndex.
    ''' </summary>
    Public Class StepFlowProfileUser
        Private _User As User = Nothing
        Private _FlowIndex As Integer
        Public Property User() As User
            Get
                Return _User
            End Get
            Set(ByVal value As User)
                _User = value
            End Set
        End Property

        Public Property FlowIndex() As Integer
            Get
                Return _FlowIndex
            End Get
            Set(ByVal value As Integer)
                _FlowIndex = value
            End Set
        End Property
    End Class

End Namespace
