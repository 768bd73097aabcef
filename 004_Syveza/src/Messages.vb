' Keeps an in-memory cache of the current user's received and sent messages, filled by stored
' procedures run through the session's Invoices object. Read flags, folder moves and new messages
' are written back the same way. GetFolder, GetInbox and UnReadMessagesCount read the received
' cache. LoadItems fills that cache on first use, and CheckForMessages extends it with rows past
' the highest message number seen so far. Events tell listeners about new messages, read changes
' and folder refresh requests. Every database call catches its failures and reports them through
' the session's Exceptions object instead of throwing.
Imports Syveza.BFOnline.Library.DTO
Imports Syveza.BFOnline.Library

Public Class Messages
    Private _Messages As List(Of Entities.Message) = New List(Of Entities.Message)
    Private _SentMessages As List(Of Entities.Message) = New List(Of Entities.Message)
    ''' <summary>
    ''' Fixed folder ids exposed by the read-only properties below. A user's inbox has no fixed id,
    ''' because Send gives each received header the recipient's user Id as its FolderId, and
    ''' GetInbox filters on that.
    ''' </summary>
    Private _AllUsersFolder As Guid = New Guid("20eea5b5-36b2-4935-bb57-05807317c930")
    Private _SentMessagesFolder As Guid = New Guid("11eea5b0-36b2-4935-bb57-05807317c930")
    Private _DeletedMessagesFolder As Guid = New Guid("10aea5b0-36b2-4935-bb57-05817317c935")
    Private _LastId As Integer = 0
    Private _session As Session

    Public Event onRefreshCurrentFolder(ByVal FolderId As Guid)
    Public Event onNewMessages()
    Public Event onMessageRead()

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public ReadOnly Property SentMessagesFolderId As Guid
        Get
            Return _SentMessagesFolder
        End Get
    End Property

    Public ReadOnly Property DeletedMessagesFolderId As Guid
        Get
            Return _DeletedMessagesFolder
        End Get
    End Property

    ''' <summary>
    ''' Only raises the event. Nothing is reloaded here, so listeners must fetch the folder
    ''' themselves.
    ''' </summary>
    Public Sub RefreshCurrentFolder(ByVal FolderId As Guid)
        RaiseEvent onRefreshCurrentFolder(FolderId)
    End Sub

    Public ReadOnly Property AllUsersFolderId As Guid
        Get
            Return _AllUsersFolder
        End Get
    End Property

    ''' <summary>
    ''' Maps each RecipientId row from p_MessageRecipients to a company user through the session.
    ''' Ids that resolve to Nothing are skipped. On any failure the list built so far is returned,
    ''' so callers never get Nothing.
    ''' </summary>
    Public Function RecipientList(ByVal MessageId As Guid) As List(Of Syveza.BFOnline.Library.DTO.CompanyUser)
        Dim RecpList As New List(Of Syveza.BFOnline.Library.DTO.CompanyUser)
        Try
            Dim sqlParam(0) As SqlClient.SqlParameter

            sqlParam(0) = New SqlClient.SqlParameter
            sqlParam(0).DbType = DbType.Guid
            sqlParam(0).ParameterName = "@MessageId"
            sqlParam(0).Value = MessageId
            Dim sTest = MessageId.ToString()

            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_MessageRecipients", sqlParam)

            ' Only a missing DataSet is handled here. A DataSet with no tables fails at Tables(0)
            ' and ends up in the catch block.
            If ds Is Nothing Then
                Return RecpList
            End If

            For Each row As DataRow In ds.Tables(0).Rows
                Dim comp As Syveza.BFOnline.Library.DTO.CompanyUser = _session.Users.GetCompanyUserById(row("RecipientId"))
                If Not comp Is Nothing Then
                    RecpList.Add(comp)
                End If
            Next
            Return RecpList
        Catch ex As Exception
            _session.Exceptions.Report("Messages.RecipientList():" & ex.Message, ex)
            Return RecpList
        End Try
    End Function

    ''' <summary>
    ''' Persists whatever FolderId the caller has already set on Item for its header. No event is
    ''' raised and the cached lists are left as they are.
    ''' </summary>
    Public Sub MessageIsMoved(ByVal Item As Entities.Message)
        Try
            Dim sqlparam(1) As SqlClient.SqlParameter

            sqlparam(0) = New SqlClient.SqlParameter
            sqlparam(0).DbType = DbType.Guid
            sqlparam(0).ParameterName = "@Id"
            sqlparam(0).Value = Item.HeaderId

            sqlparam(1) = New SqlClient.SqlParameter
            sqlparam(1).DbType = DbType.Guid
            sqlparam(1).ParameterName = "@FolderId"
            sqlparam(1).Value = Item.FolderId

            _session.Invoices.ExecuteSp("p_MessageMoved", sqlparam)
        Catch ex As Exception
            _session.Exceptions.Report("Messages.MessageIsMoved():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary> 
    ''' Sets read attibute for process message.
    ''' </summary>
    Public Sub MessageIsRead(ByVal Item As Entities.Message)
        Try
            Dim sqlparam(1) As SqlClient.SqlParameter

            sqlparam(0) = New SqlClient.SqlParameter
            sqlparam(0).DbType = DbType.Guid
            sqlparam(0).ParameterName = "@Id"
            sqlparam(0).Value = Item.HeaderId

            sqlparam(1) = New SqlClient.SqlParameter
            sqlparam(1).DbType = DbType.Boolean
            sqlparam(1).ParameterName = "@IsRead"
            sqlparam(1).Value = Item.IsRead

            _session.Invoices.ExecuteSp("p_MessageSetRead", sqlparam)
            ' Raised only after the procedure call returns without an exception.
            ' UnReadMessagesCount counts the cached objects' IsRead flags, so a listener sees the
            ' new count only if Item is one of those objects.
            RaiseEvent onMessageRead()
        Catch ex As Exception
            _session.Exceptions.Report("Messages.MessageIsRead():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the message.
    ''' </summary>
    ''' <param name="Body">The body.</param>
    ''' <param name="Recipients">The recipients.</param>
    Public Sub Send(ByVal Body As Entities.MessageBody, ByVal Recipients As List(Of BFOnline.Library.DTO.CompanyUser))
        Try
            ' The body needs its final Id before it is stored, because every header created below
            ' points to it through MessageId.
            If Body.Id = Guid.Empty Then Body.Id = Guid.NewGuid()
            _session.MessageBodies.Add(Body)

            ' One header per recipient. An empty list stores the body with no headers. A failure
            ' partway leaves the earlier headers saved.
            For Each comp As BFOnline.Library.DTO.CompanyUser In Recipients
                Dim head As New Entities.MessageHeader(_session)
                ' The recipient's own Id is used as the folder, which places the message in that
                ' recipient's inbox.
                head.FolderId = comp.Id
                head.Id = Guid.NewGuid()
                head.IsRead = False
                head.MessageId = Body.Id
                head.RecipientId = comp.Id
                _session.MessageHeaders.Save(head)
            Next

        Catch ex As Exception
            _session.Exceptions.Report("Messages.Send():" & ex.Message, ex)
        End Try
    End Sub

    Public Function GetFolder(ByVal FolderId As Guid) As List(Of Entities.Message)
        Try
            ' The cache is loaded lazily. A user with no received messages keeps an empty cache,
            ' so every call queries again.
            If _Messages.Count = 0 Then LoadItems()
            Dim Folder As New List(Of Entities.Message)
            For Each msg As Entities.Message In _Messages
                If msg.FolderId = FolderId Then Folder.Add(msg)
            Next
            Return Folder
        Catch ex As Exception
            _session.Exceptions.Report("Messages.Getfolder():" & ex.Message, ex)
            ' This path returns Nothing, while GetInbox has no handler and returns a list.
            Return Nothing
        End Try

    End Function

    Public Function GetInbox() As List(Of Entities.Message)
        If _Messages.Count = 0 Then LoadItems()
        Dim Folder As New List(Of Entities.Message)
        For Each msg As Entities.Message In _Messages
            If msg.FolderId = _session.Users.CurrentUser.Id Then Folder.Add(msg)
        Next
        Return Folder
    End Function

    Public Function GetSentMessages() As List(Of Entities.Message)
        ' Returns the cached list itself, so changes a caller makes to it alter the cache. An
        ' empty result is queried again on every call.
        If _SentMessages.Count = 0 Then LoadSentMessages()
        Return _SentMessages
    End Function

    Public Sub LoadSentMessages()
        Try
            ' Cleared first, so each call is a full reload rather than an incremental one. Unlike
            ' LoadItems, this also maps RecipientId.
            _SentMessages.Clear()

            Dim sqlParam(0) As SqlClient.SqlParameter

            sqlParam(0) = New SqlClient.SqlParameter
            sqlParam(0).DbType = DbType.Guid
            sqlParam(0).ParameterName = "@SenderId"
            sqlParam(0).Value = _session.Users.CurrentUser.Id

            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_MessagesSent_Get", sqlParam)
            If ds.Tables.Count = 0 Then Exit Sub
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            For Each row As DataRow In ds.Tables(0).Rows
                Dim msg As New Entities.Message(_session)
                msg.Body = row("body").ToString
                msg.BodyId = row("bodyId")
                msg.Created = row("Created")
                msg.FolderId = row("FolderId")
                msg.HeaderId = row("headerid")
                msg.SenderId = row("senderid")
                msg.Subject = row("subject").ToString

                msg.RecipientId = row("RecipientId")

                msg.IsRead = row("isread")
                msg.ToAll = row("toall")
                msg.MessageNumber = row("msgno")
                _SentMessages.Add(msg)
            Next

        Catch ex As Exception
            _session.Exceptions.Report("Messages.LoadSentMessages():" & ex.Message, ex)
        End Try
    End Sub

    Public Sub CheckForMessages()
        LoadItems()
    End Sub

    Private Sub LoadItems()
        Try
            Dim ReportEvent As Boolean = False

            Dim sqlParam(1) As SqlClient.SqlParameter

            sqlParam(0) = New SqlClient.SqlParameter
            sqlParam(0).DbType = DbType.Guid
            sqlParam(0).ParameterName = "@RecipientId"
            sqlParam(0).Value = _session.Users.CurrentUser.Id

            sqlParam(1) = New SqlClient.SqlParameter
            sqlParam(1).DbType = DbType.Int32
            sqlParam(1).ParameterName = "@LastId"
            sqlParam(1).Value = _LastId

            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Messages_Get", sqlParam)
            ' Exiting early here also skips the onNewMessages event.
            If ds.Tables.Count = 0 Then Exit Sub
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            For Each row As DataRow In ds.Tables(0).Rows
                Dim msg As New Entities.Message(_session)
                msg.Body = row("body").ToString
                msg.BodyId = row("bodyId")
                msg.Created = row("Created")
                msg.FolderId = row("FolderId")
                msg.HeaderId = row("headerid")
                msg.SenderId = row("senderid")
                msg.Subject = row("subject").ToString
                msg.IsRead = row("isread")
                msg.ToAll = row("toall")
                msg.MessageNumber = row("msgno")
                ' Each row goes to the front of the list, so the cache holds rows in the reverse
                ' of the order the procedure returns them.
                _Messages.Insert(0, msg)

                ' Example: with _LastId at 5 and rows numbered 6 and 7, _LastId ends at 7 and one
                ' event is raised. A row numbered at or below the current mark is still cached but
                ' triggers no event.
                If _LastId < msg.MessageNumber Then
                    _LastId = msg.MessageNumber
                    ReportEvent = True
                End If
            Next

            If ReportEvent = True Then RaiseEvent onNewMessages()
        Catch ex As Exception
            _session.Exceptions.Report("Messages.LoadItems():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Counts only what is already in the received cache and never triggers a load, so it returns 0
    ''' before the first fetch.
    ''' </summary>
    Public Function UnReadMessagesCount() As Integer
        Dim UnRead As Integer = 0
        For Each m As Entities.Message In _Messages
            If m.IsRead = False Then UnRead += 1
        Next
        Return UnRead
    End Function

    Public Sub ClearCache()
        _Messages.Clear()
        _SentMessages.Clear()
        ' Resetting the mark makes the next LoadItems fetch from zero, which rebuilds the cache
        ' that was just emptied.
        _LastId = 0
    End Sub

End Class
