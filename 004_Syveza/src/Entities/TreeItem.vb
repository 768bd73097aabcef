Namespace Entities

    Public Class TreeItem
        Private _Id As Guid = Guid.Empty
        Private _TreeName As String = String.Empty
        Private _Name As String = String.Empty
        Private _ParentId As Guid = Guid.Empty
        Private _ImageKey As String = String.Empty
        Private _Tag As String = String.Empty
        Private _Created As Date
        Private _Path As String = String.Empty
        Private _session As Session

        Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        Public Property Path() As String
            Get
                ' If the path contains a backslash, the part before the first backslash is
                ' replaced by the translated "DOCUMENTS" text. So "Root\Invoices\Old" reads as
                ' that text followed by "\Invoices\Old". An empty path or one without a backslash
                ' is returned as stored. The setter keeps the raw value, so reading can differ
                ' from what was set.
                If (_Path <> "") And (_Path.Contains("\")) Then
                    Dim s As String = _Path.Substring(_Path.IndexOf("\"), _Path.Length - _Path.IndexOf("\"))
                    Return _session.Translate.GetText("DOCUMENTS") & s
                Else
                    Return _Path
                End If
            End Get
            Set(ByVal Value As String)
                _Path = Value
            End Set
        End Property

        Public ReadOnly Property CanUserAccessFolder As Boolean
            Get
                ' Asks the session's TreeItemSecurities on every read, and the answer is not
                ' cached.
                Return _session.TreeItemSecurities.CanUserAccessFolder(Me)
            End Get
        End Property

        Public ReadOnly Property CreatedFormattet As String
            Get
                ' Uses the current culture's short date format. An unset Created gives the default
                ' Date value.
                Return _Created.ToShortDateString
            End Get
        End Property

        Public Property Created() As Date
            Get
                Return _Created
            End Get
            Set(ByVal Value As Date)
                _Created = Value
            End Set
        End Property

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

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Public Property ParentId() As Guid
            Get
                Return _ParentId
            End Get
            Set(ByVal Value As Guid)
                _ParentId = Value
            End Set
        End Property

        Public Property ImageKey() As String
            Get
                Return _ImageKey
            End Get
            Set(ByVal Value As String)
                _ImageKey = Value
            End Set
        End Property

        Public Property Tag() As String
            Get
                Return _Tag
            End Get
            Set(ByVal Value As String)
                _Tag = Value
            End Set
        End Property

    End Class

End Namespace
