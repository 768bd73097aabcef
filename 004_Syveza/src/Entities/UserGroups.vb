' Keeps one session's user groups in memory and keeps that list in step with the database through
' the session's Invoices stored-procedure runner. The list is read all at once on first use, and
' every lookup goes through GetGroup, which reloads whenever the list is empty, so ClearCache
' makes the next access read fresh rows. Add creates a group only when no name match exists, while
' Remove deletes the database row before dropping the cached entry. Remove, Save and CreateGroup
' pass failures to the session's exception reporter and do not throw.
Imports System.Collections.ObjectModel
Imports Syveza.BFOnline.Library.DTO

Namespace Entities
	Public Class Usergroups

		''' <summary>
		''' An empty list also means "not loaded", so when the database holds no groups, every
		''' lookup runs the load procedure again.
		''' </summary>
		Private _Groups As New List(Of Usergroup)
		Private _session As Session

		Sub New(ByRef ses As Session)
			_session = ses
		End Sub

		Public Sub ClearCache()
			_Groups.Clear()
		End Sub

		Public Function Groups() As ReadOnlyCollection(Of Usergroup)
			If (_Groups.Count = 0) Then LoadGroups()
			Return _Groups.AsReadOnly
		End Function

		Public Function GetGroupsByMember(UserId As Guid) As ReadOnlyCollection(Of Usergroup)
			Dim Gr As New List(Of Usergroup)
			' Goes through Groups() so the list is loaded first, then asks every group and keeps
			' all the groups that report the user as a member.
			For Each G As Usergroup In Groups()
				If G.IsMember(UserId) Then Gr.Add(G)
			Next
			Return Gr.AsReadOnly
		End Function

		Public Sub Remove(ByVal Id As Guid)
			Try
				Dim oGroup As Usergroup = GetGroup(Id)
				' An unknown Id returns quietly without calling the database.
				If oGroup Is Nothing Then Exit Sub

				Dim params(0) As SqlClient.SqlParameter
				params(0) = New SqlClient.SqlParameter
				params(0).DbType = DbType.Guid
				params(0).ParameterName = "@GroupId"
				params(0).Value = Id
				_session.Invoices.ExecuteSp("p_UserGroups_Remove", params)

				' The cache changes only after the procedure returns, so if the delete fails the
				' group stays listed.
				_Groups.Remove(oGroup)
			Catch ex As Exception
				_session.Exceptions.Report("AccessControl.UserGroups.Remove(Id = " + Id.ToString + "):" + ex.Message, ex)
			End Try
		End Sub

		Public Sub Remove(ByVal Name As String)
			Try
				Dim oGroup As Usergroup = GetGroup(Name)
				If oGroup Is Nothing Then Exit Sub

				Dim params(0) As SqlClient.SqlParameter
				params(0) = New SqlClient.SqlParameter
				params(0).DbType = DbType.Guid
				params(0).ParameterName = "@GroupId"
				' The Id comes from the cached group, and name matching ignores case and
				' surrounding spaces, so " Admin" removes "admin".
				params(0).Value = oGroup.Id
				_session.Invoices.ExecuteSp("p_UserGroups_Remove", params)

				_Groups.Remove(oGroup)
			Catch ex As Exception
				_session.Exceptions.Report("AccessControl.UserGroups.Remove(Name = " + Name + "):" + ex.Message, ex)
			End Try
		End Sub

		Public Function Add(ByVal Name As String) As Usergroup
			' A blank or all-space name returns Nothing and creates nothing.
			If Name.Trim = "" Then
				Return Nothing
			End If

			Dim Group As Usergroup = GetGroup(Name)
			If Group Is Nothing Then
				CreateGroup(Name)
				' CreateGroup appends the new group to the cache, so this lookup finds it. If
				' creation failed and was reported, the lookup normally returns Nothing.
				Return GetGroup(Name)
			Else
				Return Group
			End If
		End Function

		Public Function Save(Group As Usergroup) As Boolean
			Try
				Dim qp As New List(Of QueryParameter)
				qp.Add(New QueryParameter("@id", DbType.Guid, Group.Id))
				qp.Add(New QueryParameter("@name", DbType.String, Group.Name))
				qp.Add(New QueryParameter("@description", DbType.String, Group.Description))
				qp.Add(New QueryParameter("@noselectivaccounting", DbType.Boolean, Group.NoSelectivAccounting))
				' Only the database row is written; the cached list is not reloaded.
				_session.Invoices.ExecuteSp("p_UserGroups_Save3", qp)

				Return True
			Catch ex As Exception
				_session.Exceptions.Report("Usergroups.ChangeName(Name:" + Group.Name + ", Id=" + Group.Id.ToString, ex)
				Return False
			End Try
		End Function

		Private Function CreateGroup(ByVal Name As String) As Usergroup
			Try
				Dim Group As Usergroup = GetGroup(Name)
				If Not Group Is Nothing Then
					Return Group
				End If

				Dim params(0) As SqlClient.SqlParameter
				params(0) = New SqlClient.SqlParameter
				params(0).DbType = DbType.String
				params(0).ParameterName = "@Name"
				' The database gets the trimmed name, but the cached object keeps Name as passed,
				' so the two can differ by surrounding spaces.
				params(0).Value = Name.Trim

				' Expects the new id in column "id" of the first row of the first table. An empty
				' result or a non-Guid value throws, which is reported, and the method then
				' returns Nothing.
				Dim idValue As Object = _session.Invoices.ExecuteSp("p_UserGroups_Add", params).Tables(0).Rows(0).Item("id")
				Dim _Id As Guid = DirectCast(idValue, Guid)

				Group = New Usergroup(_session)
				Group.Id = _Id
				Group.Name = Name

				_Groups.Add(Group)

				Return Group
			Catch ex As Exception
				_session.Exceptions.Report("Accesscontrol.UserGroups.CreateGroup(Name = " + Name + "):" + ex.Message, ex)
				Return Nothing
			End Try
		End Function

		Public Function GetGroup(ByVal Name As String) As Usergroup
			If _Groups.Count = 0 Then LoadGroups()
			For Each g As Usergroup In _Groups
				If g.Name.ToLower.Trim = Name.Trim.ToLower Then
					Return g
				End If
			Next
			Return Nothing
		End Function

		Public Function GetGroup(ByVal Id As Guid) As Usergroup
			If _Groups.Count = 0 Then LoadGroups()
			For Each g As Usergroup In _Groups
				If g.Id.Equals(Id) Then
					Return g
				End If
			Next
			Return Nothing
		End Function

		Private Sub LoadGroups()
			_Groups.Clear()
			' A Nothing-typed parameter array calls the procedure with no parameters.
			Dim ds As DataSet = _session.Invoices.ExecuteSp("p_UserGroups_Get", CType(Nothing, SqlClient.SqlParameter()))
			If Not ds Is Nothing Then
				For Each r As DataRow In ds.Tables(0).Rows
					Dim newGroup As New Usergroup(_session)
					newGroup.Id = DirectCast(r("Id"), Guid)
					newGroup.Name = r("Name").ToString
					If Not r("description").Equals(DBNull.Value) Then
						newGroup.Description = r("description").ToString
					End If

					' The column is checked first so that a result set without it still loads; the
					' flag then keeps its default.
					If ds.Tables(0).Columns.Contains("NoSelectivAccounting") AndAlso Not r("NoSelectivAccounting").Equals(DBNull.Value) Then
						newGroup.NoSelectivAccounting = CBool(r("NoSelectivAccounting"))
					End If
					_Groups.Add(newGroup)
				Next
			End If
		End Sub
	End Class
End Namespace
