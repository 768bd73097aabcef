' Reads, adds, removes and counts notes attached to a record identified by a Guid, each through a
' stored procedure run by the session's Invoices object. Setting NoteCount only raises
' onnoteCountChanged and stores nothing. Failure handling differs per method: Items and Addnote
' report and rethrow, RemoveNote reports and returns False, and GetNoteCount returns 0 without
' reporting.
Imports System.Data.SqlClient

Public Class Notes
    Private _session As Session
    Public Event onnoteCountChanged(ByVal Count As Integer)

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Returns the data set from p_GetNotesV2 unchanged. An error is reported to the session and
    ''' rethrown wrapped, with the original as inner exception.
    ''' </summary>
    Public Function Items(ByVal Regarding As Guid) As DataSet
        _session.Invoices.DebugMessage("Invoices.GetNote", "Regarding: " & Regarding.ToString)
        Try
            Dim QryParms(0) As SqlParameter
            QryParms(0) = New SqlParameter
            QryParms(0).DbType = DbType.Guid
            QryParms(0).ParameterName = "@Regarding"
            QryParms(0).Value = Regarding
            Return _session.Invoices.ExecuteSp("p_GetNotesV2", QryParms)
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.Getnotes(Regarding):" & ex.Message, ex)
            Throw New Exception("Syveza.Invoices.GetNotes():" & ex.Message, ex)
        End Try
    End Function

    Public WriteOnly Property NoteCount() As Integer
        Set(ByVal value As Integer)
            RaiseEvent onnoteCountChanged(value)
        End Set
    End Property

    ''' <summary>
    ''' The stored author is the session's current user login, and the procedure's result set is not
    ''' used.
    ''' </summary>
    Public Sub Addnote(ByVal Regarding As Guid, ByVal NoteText As String)
        _session.Invoices.DebugMessage("Invoices.AddNote",
            "Regarding: " & Regarding.ToString &
            ", Text: " & NoteText
        )


        Try
            Dim QryParms(2) As SqlParameter

            QryParms(0) = New SqlParameter
            QryParms(0).DbType = DbType.Guid
            QryParms(0).ParameterName = "@Regarding"
            QryParms(0).Value = Regarding

            QryParms(1) = New SqlParameter
            QryParms(1).DbType = DbType.String
            QryParms(1).ParameterName = "@UserName"
            QryParms(1).Value = _session.Users.CurrentUser.UserLogin

            QryParms(2) = New SqlParameter
            QryParms(2).DbType = DbType.String
            QryParms(2).ParameterName = "@noteText"
            QryParms(2).Value = NoteText

            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_AddNote", QryParms)
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.AddNote(NoteText=" & NoteText & "):" & ex.Message, ex)
            Throw New Exception("Syveza.Invoices.Addnote():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' True means only that the procedure ran without an exception, not that a note with that id
    ''' existed.
    ''' </summary>
    Public Function RemoveNote(ByVal NoteId As Guid) As Boolean
        _session.Invoices.DebugMessage("Invoices.RemoveNote",
            "ID: " & NoteId.ToString
        )

        Try
            Dim QryParms(0) As SqlParameter

            QryParms(0) = New SqlParameter
            QryParms(0).DbType = DbType.Guid
            QryParms(0).ParameterName = "@Id"
            QryParms(0).Value = NoteId

            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_RemoveNote", QryParms)

            Return True
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.RemoveNote(Id=" & NoteId.ToString & "):" & ex.Message, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the antal value of the first row and 0 when no data set comes back. Any exception,
    ''' such as an empty table, also gives 0 and is not reported.
    ''' </summary>
    Public Function GetNoteCount(ByVal Id As Guid) As Integer
        Try
            Dim QryParms(0) As SqlParameter

            QryParms(0) = New SqlParameter
            QryParms(0).DbType = DbType.Guid
            QryParms(0).ParameterName = "@Regarding"
            QryParms(0).Value = Id

            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_getnotecount", QryParms)

            If ds Is Nothing Then
                Return 0
            Else
                Return CInt(ds.Tables(0).Rows(0)("antal"))
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
