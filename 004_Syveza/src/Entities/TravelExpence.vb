' Holds a travel expense claim as auto-properties with defaults: empty ids, and zero for number,
' status and total. It keeps the constructor's session to resolve users and to save. User and
' CurrentOwner look up UserId and Owner through the session on each read, and Save hands the
' object to the session's travel store.
Imports Syveza.Invoices.Access

Namespace Entities
    Public Class TravelExpence
        Property Id As Guid = Guid.Empty
        Property Created As Date
        Property Number As Integer = 0

      Property UserId As Guid = Guid.Empty


        ReadOnly Property User() As User
            Get
                Return _session.Users.GetById(UserId)
            End Get
        End Property

        Property Description As String = String.Empty
        Property Owner As Guid = Guid.Empty

        ReadOnly Property CurrentOwner() As User
            Get
                Return _session.Users.GetById(Owner)
            End Get
        End Property

        Property Status As Integer = 0
        Property CloseDate As Date
        Property TotalAmount As Double = 0
        Private _session As Session

        Public Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        Public Sub Save()
            _session.Travel.Save(Me)
        End Sub
    End Class
End Namespace
