''' <summary>
''' Keeps the column profiles returned by p_EditColumnsProfiles_Get in a list that is loaded on
''' first use. Single profiles are written or deleted through stored procedures on the session's
''' invoice connection. ClearCache drops the list, so the next access loads it again.
''' </summary>
Public Class EditColumnsProfiles
	Dim _Items As List(Of Syveza.Entities.EditColumnProfile)
	Dim _session As Session

	Public Sub New(ByRef ses As Session)
		_session = ses
	End Sub
	Public Sub Add(ByVal Item As Syveza.Entities.EditColumnProfile)
		If _Items Is Nothing Then LoadItems()
		' An item already in the list is not added a second time, but it is still saved.
		If Not _Items.Contains(Item) Then
			_Items.Add(Item)
		End If
		Item.Save()
	End Sub
	Public Sub Remove(ByVal Item As Syveza.Entities.EditColumnProfile)
		If _Items Is Nothing Then LoadItems()
		If _Items.Contains(Item) Then
			_Items.Remove(Item)
		End If
		' The delete runs by Id even when the item was not in the cached list.
		Dim sp(0) As SqlClient.SqlParameter
		sp(0) = New SqlClient.SqlParameter
		sp(0).DbType = DbType.Guid
		sp(0).ParameterName = "@Id"
		sp(0).Value = Item.Id
		_session.Invoices.ExecuteSp("p_EditColumnsProfiles_Delete", sp)
	End Sub
	Public Sub SaveAll()
		If _Items Is Nothing Then LoadItems()
		For Each Item As Syveza.Entities.EditColumnProfile In _Items
			Item.Save()
		Next
	End Sub
	Public Function Items() As List(Of Syveza.Entities.EditColumnProfile)
		If _Items Is Nothing Then LoadItems()
		Return _Items
	End Function
	Public Sub Save(ByVal Item As Syveza.Entities.EditColumnProfile)
		If _Items Is Nothing Then LoadItems()
		' This writes the profile's six fields, keyed by Id; the cached list is loaded first but
		' is not changed.
		Dim sp(5) As SqlClient.SqlParameter
		sp(0) = New SqlClient.SqlParameter
		sp(0).DbType = DbType.Guid
		sp(0).ParameterName = "@Id"
		sp(0).Value = Item.Id
		sp(1) = New SqlClient.SqlParameter
		sp(1).DbType = DbType.String
		sp(1).ParameterName = "@ViewName"
		sp(1).Value = Item.ViewName
		sp(2) = New SqlClient.SqlParameter
		sp(2).DbType = DbType.String
		sp(2).ParameterName = "@Profilename"
		sp(2).Value = Item.ProfileName
		sp(3) = New SqlClient.SqlParameter
		sp(3).DbType = DbType.String
		sp(3).ParameterName = "@ColumnTranslator"
		sp(3).Value = Item.ColumnTranslator
		sp(4) = New SqlClient.SqlParameter
		sp(4).DbType = DbType.String
		sp(4).ParameterName = "@Query"
		sp(4).Value = Item.Query
		sp(5) = New SqlClient.SqlParameter
		sp(5).DbType = DbType.String
		sp(5).ParameterName = "@CountQuery"
		sp(5).Value = Item.CountQuery
		_session.Invoices.ExecuteSp("p_EditColumnsProfiles_Save", sp)
	End Sub
	Private Sub LoadItems()
		Try
			Dim ds As DataSet = _session.Invoices.ExecuteSp("p_EditColumnsProfiles_Get")
			' Without a DataSet or a table, _Items stays Nothing, which Item(Id) checks for.
			If ds Is Nothing Then Return
			If ds.Tables.Count = 0 Then Return
			_Items = New List(Of Syveza.Entities.EditColumnProfile)
			' _Items is set before the loop, so Add finds it and does not enter LoadItems again;
			' Add also calls Save for every row read.
			For Each r As DataRow In ds.Tables(0).Rows
				Dim ecp As New Syveza.Entities.EditColumnProfile(_session)
				ecp.ColumnTranslator = r("ColumnTranslator").ToString
				ecp.CountQuery = r("CountQuery").ToString
				ecp.Id = CType(r("id"), Guid)
				ecp.ProfileName = r("Profilename").ToString
				ecp.Query = r("Query").ToString
				ecp.ViewName = r("Viewname").ToString
				Add(ecp)
			Next
		Catch ex As Exception
			_session.Exceptions.Report("EditColumnsProfiles.LoadItems():" & ex.Message, ex)
			' Reset to Nothing so that a partly filled list is not used and the next access tries
			' the load again.
			_Items = Nothing
			Throw
		End Try

	End Sub
	Public Sub ClearCache()
		If _Items IsNot Nothing Then
			_Items.Clear()
		End If
		_Items = Nothing
	End Sub
	''' <summary>
	''' Returns the cached list without loading it, so the result is Nothing until another member
	''' has loaded it.
	''' </summary>
	Public Function Item() As List(Of Syveza.Entities.EditColumnProfile)
		Return _Items
	End Function
	Public Function Item(ByVal Id As Guid) As Syveza.Entities.EditColumnProfile
		If _Items Is Nothing Then LoadItems()
		If _Items Is Nothing Then Return Nothing
		For Each ecp As Syveza.Entities.EditColumnProfile In _Items
			If ecp.Id = Id Then
				Return ecp
			End If
		Next
		Return Nothing
	End Function
End Class
