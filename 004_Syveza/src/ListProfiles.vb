' Caches the list profiles returned by the p_ListProfiles_get stored procedure and serves lookups
' by name or by id from that cache. Each lookup loads the list on first use. After ClearCache, the
' next lookup reads the profiles from the database again.
Imports Syveza.Entities

Public Class ListProfiles
    Private _Profiles As List(Of Syveza.Entities.ListProfile)
    Private _session As Session

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Setting the list to Nothing, not only clearing it, is what makes the next lookup call
    ''' loadProfiles again.
    ''' </summary>
    Public Sub ClearCache()

        If _Profiles IsNot Nothing Then
            _Profiles.Clear()
            _Profiles = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The match ignores case and surrounding spaces, so " Default " finds "default"; with
    ''' duplicate names the first loaded profile wins, and a Nothing Name throws.
    ''' </summary>
    Public Function Item(ByVal Name As String) As Entities.ListProfile
        If _Profiles Is Nothing Then loadProfiles()

        For Each p In _Profiles
            If p.Name.ToLower().Trim().Equals(Name.ToLower().Trim()) Then
                Return p
            End If
        Next

        Return Nothing
    End Function

    Public Function Item(ByVal Id As Guid) As Entities.ListProfile
        If _Profiles Is Nothing Then loadProfiles()

        For Each p In _Profiles
            If p.Id.Equals(Id) Then
                Return p
            End If
        Next

        Return Nothing
    End Function

    Public Function Items() As List(Of Entities.ListProfile)
        If _Profiles Is Nothing Then loadProfiles()
        Return _Profiles
    End Function

    Private Sub loadProfiles()
        _Profiles = New List(Of Syveza.Entities.ListProfile)
        ' If the call returns Nothing, the list stays empty but not Nothing, so it is not reloaded
        ' until ClearCache runs.
        Dim DBResult = _session.Invoices.ExecuteSp("p_ListProfiles_get", CType(Nothing, SqlClient.SqlParameter()))
        If DBResult Is Nothing Then Exit Sub

        For Each r As DataRow In DBResult.Tables(0).Rows
            Dim pr As New Entities.ListProfile(_session)
            pr.DeleteProc = r("DeleteProc").ToString()
            pr.Id = r("Id")
            pr.Name = r("Name").ToString()
            pr.UpSertProc = r("UpSertProc").ToString()
            pr.ValidateProc = r("ValidateProc").ToString()
            pr.SelectSQL = r("SelectSQL").ToString()
            _Profiles.Add(pr)
        Next
    End Sub
End Class
