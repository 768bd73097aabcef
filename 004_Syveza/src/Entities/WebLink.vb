' Holds a web address with the user name, password and domain used to reach it, plus a folder Id
' and a description. NetworkCredential builds a new System.Net.NetworkCredential from the current
' three credential fields on each read, so later changes to those fields show in the next
' credential. Save hands the whole object to the session's WebLinks service.
Imports System.Net

Namespace Entities
    Public Class WebLink
        ''' <summary>
        ''' Has no initializer, but a Guid field defaults to Guid.Empty just like _FolderId.
        ''' </summary>
        Private _Id As Guid
        Private _session As Session
        Private _URL As String = String.Empty
        Private _UserName As String = String.Empty
        Private _Password As String = String.Empty
        Private _Domain As String = String.Empty
        Private _FolderId As Guid = Guid.Empty
        Private _Description As String = String.Empty

        Public Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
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

        Public Property Id() As Guid
            Get
                Return _Id
            End Get
            Set(ByVal Value As Guid)
                _Id = Value
            End Set
        End Property

        Public Property URL() As String
            Get
                Return _URL
            End Get
            Set(ByVal Value As String)
                _URL = Value
            End Set
        End Property

        Public Property UserName() As String
            Get
                Return _UserName
            End Get
            Set(ByVal Value As String)
                _UserName = Value
            End Set
        End Property

        Public Property Password() As String
            Get
                Return _Password
            End Get
            Set(ByVal Value As String)
                _Password = Value
            End Set
        End Property

        Public Property Domain() As String
            Get
                Return _Domain
            End Get
            Set(ByVal Value As String)
                _Domain = Value
            End Set
        End Property

        Public ReadOnly Property NetworkCredential() As NetworkCredential
            Get
                Return New System.Net.NetworkCredential(_UserName, _Password, _Domain)
            End Get
        End Property

        Public Sub Save()
            ' Saving is delegated entirely; this class makes no checks of its own before the call.
            _session.WebLinks.Save(Me)
        End Sub
    End Class
End Namespace
