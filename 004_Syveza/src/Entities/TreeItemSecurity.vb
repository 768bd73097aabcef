Namespace Entities

    ''' <summary>
    ''' One access rule that links a folder (FolderId) with a user group (UsergroupId) within a
    ''' named tree.
    ''' </summary>
    Public Class TreeItemSecurity
        Private _Id As Guid = Guid.Empty
        Private _FolderId As Guid = Guid.Empty
        Private _UserGroupId As Guid = Guid.Empty
        ''' <summary>
        ''' Defaults to True, so a new rule denies access until it is set to False.
        ''' </summary>
        Private _DenyAccess As Boolean = True
        Private _TreeName As String = String.Empty
        Private _session As Session

        Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        ''' <summary>
        ''' Persists through the session's TreeItemSecurities collection. This object holds no
        ''' storage logic of its own.
        ''' </summary>
        Public Sub Save()
            _session.TreeItemSecurities.Save(Me)
        End Sub

        Public Property TreeName() As String
            Get
                Return _TreeName
            End Get
            Set(ByVal Value As String)
                _TreeName = Value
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

        Public Property FolderId() As Guid
            Get
                Return _FolderId
            End Get
            Set(ByVal Value As Guid)
                _FolderId = Value
            End Set
        End Property

        Public Property UsergroupId() As Guid
            Get
                Return _UserGroupId
            End Get
            Set(ByVal Value As Guid)
                _UserGroupId = Value
            End Set
        End Property

        Public Property DenyAccess() As Boolean
            Get
                Return _DenyAccess
            End Get
            Set(ByVal Value As Boolean)
                _DenyAccess = Value
            End Set
        End Property

    End Class

End Namespace
