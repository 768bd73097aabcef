''' <summary>
''' Bodies are only written here; nothing is read or cached.
''' </summary>
Public Class MessageBodies
    Private _session As Session
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    Public Sub Add(ByVal Item As Entities.MessageBody)
        Try
            ' An empty Id is rejected before any database call. The exception is caught below, where
            ' it is reported and thrown again to the caller.
            If Item.Id = Guid.Empty Then
                Throw New ArgumentException("guid.empty is not a valid value for Id")
            End If

            Dim params(4) As SqlClient.SqlParameter
            params(0) = New SqlClient.SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = Item.Id
            params(1) = New SqlClient.SqlParameter
            params(1).DbType = DbType.Guid
            params(1).ParameterName = "@SenderId"
            params(1).Value = Item.SenderId
            params(2) = New SqlClient.SqlParameter
            params(2).DbType = DbType.String
            params(2).ParameterName = "@Subject"
            params(2).Value = Item.Subject
            params(3) = New SqlClient.SqlParameter
            params(3).DbType = DbType.String
            params(3).ParameterName = "@Body"
            params(3).Value = Item.Body
            params(4) = New SqlClient.SqlParameter
            params(4).DbType = DbType.Boolean
            params(4).ParameterName = "@ToAll"
            params(4).Value = Item.ToAll
            _session.Invoices.ExecuteSp("p_MessageBody_Save", params)
        Catch ex As Exception
            ' A failure that reaches here is reported and thrown again, so Send saves no headers
            ' for this body. Invoices.ExecuteSp reports a failed procedure call itself and does
            ' not throw.
            _session.Exceptions.Report("MessageBodies.Add():" & ex.Message, ex)
            Throw
        End Try
    End Sub
End Class
