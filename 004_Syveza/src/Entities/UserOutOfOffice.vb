' Records a user's out-of-office period, with a deputy user and a deputy flow Id. User, SendToUser
' and SendToflow turn the stored Guids into objects through the session on every read and cache
' nothing. Clone gives a shallow copy that shares the session.
Imports System.Data.SqlClient

Namespace Entities
    Public Class UserOutOfOffice
        Implements ICloneable

        Public Property Id As Guid = Guid.Empty
        Public Property UserId As Guid = Guid.Empty
        Public Property UnlimitPeriod As Boolean = False

        Public Property FromDate As DateTime
        Public Property ToDate As DateTime
        Public Property Deputy_User As Guid = Guid.Empty
        Public Property Deputy_Flow As Guid = Guid.Empty
        Public Property Active As Boolean = False
        Public Property Created As DateTime

        Private _session As Session

        Public Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        ''' <summary>
        ''' Looked up again on each access, so a changed UserId shows at once.
        ''' </summary>
        Public ReadOnly Property User As User
            Get
                Return _session.Users.GetById(UserId)
            End Get
        End Property

        Public ReadOnly Property SendToUser As User
            Get
                Return _session.Users.GetById(Deputy_User)
            End Get
        End Property

        Public ReadOnly Property SendToflow As StepflowProfile
            Get
                Return _session.Flow.GetStepFlowprofileById(Deputy_Flow)
            End Get
        End Property

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class
End Namespace
