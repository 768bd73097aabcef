''' <summary>
''' Writes one message header row with p_MessageHeaders_Save, sending its Id, recipient, message,
''' folder and read flag. Any exception raised while building the parameters or calling the
''' procedure is reported through the session's Exceptions with the method name. It is then rethrown
''' with Throw, which keeps the original stack trace.
''' </summary>
Public Class MessageHeaders
    Private _session As Session
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    Public Sub Save(ByVal Item As Entities.MessageHeader)
        Try
            ' params(4) declares five slots, indices 0 to 4, one for each procedure parameter.
            Dim params(4) As SqlClient.SqlParameter
            params(0) = New SqlClient.SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = Item.Id
            params(1) = New SqlClient.SqlParameter
            params(1).DbType = DbType.Guid
            params(1).ParameterName = "@RecipientId"
            params(1).Value = Item.RecipientId
            params(2) = New SqlClient.SqlParameter
            params(2).DbType = DbType.Guid
            params(2).ParameterName = "@MessageId"
            params(2).Value = Item.MessageId
            params(3) = New SqlClient.SqlParameter
            params(3).DbType = DbType.Guid
            params(3).ParameterName = "@FolderId"
            params(3).Value = Item.FolderId
            params(4) = New SqlClient.SqlParameter
            params(4).DbType = DbType.Boolean
            params(4).ParameterName = "@IsRead"
            params(4).Value = Item.IsRead
            _session.Invoices.ExecuteSp("p_MessageHeaders_Save", params)
        Catch ex As Exception
            ' Failures are reported and then rethrown, so the caller learns of them.
            _session.Exceptions.Report("Syveza.MessageHeaders.Save():" & ex.Message, ex)
            Throw
        End Try
    End Sub
End Class
