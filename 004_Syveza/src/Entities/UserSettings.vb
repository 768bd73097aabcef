' Caches key/value settings for one user, read through a stored procedure and written back one row
' at a time. UserSetting holds a single entry, and its HasChanged flag marks entries that still
' need writing. UserSettings loads the rows for a user, returns matching entries, and creates
' missing ones with a default. SaveToDatabase writes every flagged entry and clears its flag. The
' cache belongs to whichever user LoadSettings last loaded, and all writes go to that user's Id.
Imports Syveza.BFOnline.Library.DTO

Namespace Entities
	Public Class UserSetting
		Private _Id As Guid = Guid.Empty
		Private _Key As String = String.Empty
		Private _Value As String = String.Empty
		''' <summary>
		''' Set for new or edited entries; SaveToDatabase clears it only after a successful write.
		''' </summary>
		Private _HasChanged As Boolean = False

		Public Property Id As Guid
			Set(value As Guid)
				_Id = value
			End Set
			Get
				Return _Id
			End Get
		End Property

		Public Property Key As String
			Set(value As String)
				_Key = value
			End Set
			Get
				Return _Key
			End Get
		End Property

		Public Property Value As String
			Set(value As String)
				_Value = value
			End Set
			Get
				Return _Value
			End Get
		End Property

		Public Property HasChanged As Boolean
			Set(value As Boolean)
				_HasChanged = value
			End Set
			Get
				Return _HasChanged
			End Get
		End Property
	End Class

	Public Class UserSettings
		''' <summary>
		''' Login of the loaded user. A later LoadSettings with the same login returns without
		''' querying, so a repeat call does not refresh the cache.
		''' </summary>
		Dim _LastUserName As String = String.Empty
		Dim _LastUserId As Guid = Guid.Empty
		Dim _Settings As New List(Of UserSetting)
		Dim _session As Session

		Public Sub New(ByRef ses As Session)
			_session = ses
		End Sub

		Public Sub LoadSettings()
			LoadSettings(_session.Users.CurrentUser)
		End Sub

		Public Sub LoadSettings(User As CompanyUser)
			' A Nothing user leaves both the cache and the remembered user unchanged.
			If User Is Nothing Then Exit Sub

			If _LastUserName = User.UserLogin Then
				Exit Sub
			End If

			_LastUserName = User.UserLogin
			_LastUserId = User.Id

			_Settings.Clear()

			Dim params(0) As SqlClient.SqlParameter
			params(0) = New SqlClient.SqlParameter
			params(0).DbType = DbType.Guid
			params(0).ParameterName = "@UserId"
			params(0).Value = User.Id

			Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Usersettings_Get", params)
			If Not ds Is Nothing Then
				For Each r As DataRow In ds.Tables(0).Rows
					Dim s As New UserSetting
					s.Id = DirectCast(r("id"), Guid)
					s.Key = r("KeyName").ToString
					s.Value = r("KeyValue").ToString
					_Settings.Add(s)
				Next
			End If
		End Sub

		Public Function GetSetting(Key As String, DefaultValue As String) As UserSetting
			' An empty cache asks for a load of the current user. If that login is already loaded,
			' the load returns at once, so a user with no stored settings is not queried on every
			' call.
			If _Settings Is Nothing Or _Settings.Count = 0 Then
				LoadSettings(_session.Users.CurrentUser)
			End If

			For Each s As UserSetting In _Settings
				' Matching ignores case and surrounding spaces, so "Theme " finds a stored
				' "THEME".
				If (s.Key.ToLower.Trim = Key.Trim.ToLower) Then
					Return s
				End If
			Next

			Dim ret = New UserSetting
			ret.Id = Guid.NewGuid
			' The new key is stored in upper case. For example, GetSetting("theme", "x") adds key
			' "THEME" with value "x", flags it, and saves every flagged entry immediately.
			ret.Key = Key.ToUpper
			ret.Value = DefaultValue
			ret.HasChanged = True
			_Settings.Add(ret)
			SaveToDatabase()

			Return ret
		End Function

		Public Sub SetValue(Key As String, Value As String, SaveNow As Boolean)
			' Value is passed as the default, so a missing key is created and saved with Value
			' already set. The comparison below then finds no change.
			Dim [Set] As UserSetting = GetSetting(Key, Value)
			If ([Set].Value <> Value) Then
				[Set].HasChanged = True
				[Set].Value = Value
				' With SaveNow False the entry stays flagged until the next SaveToDatabase, which
				' GetSetting's create path also triggers.
				If SaveNow Then SaveToDatabase()
			End If
		End Sub

		Public Sub SetValue(Key As String, Value As String)
			SetValue(Key, Value, True)
		End Sub

		Public Sub SaveToDatabase()
			For Each s As UserSetting In _Settings
				If s.HasChanged Then
					Try
						Dim params(3) As SqlClient.SqlParameter
						params(0) = New SqlClient.SqlParameter
						params(0).DbType = DbType.Guid
						params(0).ParameterName = "@UserId"
						' Rows are written under the user LoadSettings was last called for.
						params(0).Value = _LastUserId

						params(1) = New SqlClient.SqlParameter
						params(1).DbType = DbType.Guid
						params(1).ParameterName = "@Id"
						params(1).Value = s.Id

						params(2) = New SqlClient.SqlParameter
						params(2).DbType = DbType.String
						params(2).ParameterName = "@KeyName"
						params(2).Value = s.Key

						params(3) = New SqlClient.SqlParameter
						params(3).DbType = DbType.String
						params(3).ParameterName = "@KeyValue"
						params(3).Value = s.Value

						_session.Invoices.ExecuteSp("p_Usersettings_Save", params)
						' The flag is cleared only after the procedure succeeds. Exceptions are
						' swallowed, so a failed entry stays flagged and is tried again on the
						' next save.
						s.HasChanged = False
					Catch sqle As Exception
					End Try
				End If
			Next
		End Sub
	End Class
End Namespace
