' Carries one protocol entry (id, creation time, owner, subject, number, message and active flag)
' and saves it through the session's ProtocolItems collection. Every property is a plain
' read-write field that neither validates nor converts its value.
Namespace Entities
    Public Class ProtocolItem
        ''' <summary>
        ''' New items start with empty ids, number 0, an empty subject and message, and the inactive
        ''' flag.
        ''' </summary>
        Private _Id As Guid = Guid.Empty
        Private _Created As Date
        Private _OwnerId As Guid = Guid.Empty
        Private _Subject As String = String.Empty
        Private _Number As Integer = 0
        Private _Message As String = String.Empty
        Private _Active As Boolean = False
        ''' <summary>
        ''' Save depends on this session; only the constructor sets it.
        ''' </summary>
        Private _session As Session

        Public Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        ''' <summary>
        ''' Passes this object itself to the session's ProtocolItems.Save, so the properties should
        ''' be set before calling it.
        ''' </summary>
        Public Sub Save()
            _session.ProtocolItems.Save(Me)
        End Sub

        Public Property Id() As Guid
            Get
                Return _Id
            End Get
            Set(ByVal value As Guid)
                _Id = value
            End Set
        End Property

        Public Property Created() As Date
            Get
                Return _Created
            End Get
            Set(ByVal value As Date)
                _Created = value
            End Set
        End Property

        Public Property OwnerId() As Guid
            Get
                Return _OwnerId
            End Get
            Set(ByVal value As Guid)
                _OwnerId = value
            End Set
        End Property

        Public Property Subject() As String
            Get
                Return _Subject
            End Get
            Set(ByVal value As String)
                _Subject = value
            End Set
        End Property

        Public Property Number() As Integer
            Get
                Return _Number
            End Get
            Set(ByVal value As Integer)
                _Number = value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return _Message
            End Get
            Set(ByVal value As String)
                _Message = value
            End Set
        End Property

        Public Property Active() As Boolean
            Get
                Return _Active
            End Get
            Set(ByVal value As Boolean)
                _Active = value
            End Set
        End Property
    End Class
End Namespace
