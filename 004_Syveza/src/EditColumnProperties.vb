' Callers read and change column settings through GetProperties and SetProperty. Each of these
' first switches the cached object if needed, then fills an empty cache from the
' p_UserColumnSettings_Load procedure. SaveToDisk copies the cache and writes the copy on a new
' thread, either through the stored-procedure helper or through the API client, depending on
' session flags. Every access to Items and CurrentObjectId takes Lock. SyncLock lets the same
' thread take it again, so the nested calls between these methods do not deadlock.
Imports System.Threading
Imports Syveza.Entities
Imports Syveza.Invoice.Helper

''' <summary>
''' Caches the current user's grid column settings (width, visibility, display order) for one
''' object at a time. It writes them back in the background when the invoice cache is cleared or
''' another object is taken up.
''' </summary>
Public Class EditColumnProperties
	''' <summary>
	''' This list is emptied on each object switch and on each cache clear, and an empty list is
	''' what makes Load query the database again.
	''' </summary>
	Private ReadOnly Items As List(Of EditColumnProperty) = New List(Of EditColumnProperty)
	Private ReadOnly Lock As Object = New Object
	Private ReadOnly Session As Session
	''' <summary>
	''' Starts as Guid.Empty, so the first call for a real object takes the switch branch, and
	''' SaveToDisk starts nothing then because Items is still empty.
	''' </summary>
	Private CurrentObjectId As Guid = Guid.Empty

	Public Sub New(ByVal Session As Session)
		If Session Is Nothing Then
			Throw New ArgumentNullException("Session", "58d0a50d9b675b4f9e3486d87befca08")
		End If
		Me.Session = Session
		' The handler leaves CurrentObjectId as it is, so the next call for the same object finds
		' Items empty and reloads it through Load.
		AddHandler Session.Invoices.onClearAllCache, AddressOf Invoices_onClearAllCache
	End Sub

	''' <summary>
	''' Errors here are reported rather than rethrown, so the code that raised the clear event does
	''' not see them.
	''' </summary>
	Private Sub Invoices_onClearAllCache()
		Try
			SyncLock Lock
				SaveToDisk()
				Items.Clear()
			End SyncLock
		Catch ex As Exception
			Me.Session.Exceptions.Report($"EditColumnProperties.Invoices_onClearAllCache: {ex.Message}", ex)
		End Try
	End Sub

	Public Function GetProperties(ByVal ObjectId As Guid) As IEnumerable(Of EditColumnProperty)
		SyncLock Lock
			' Only one object's settings are held. Switching to another ObjectId saves the
			' held entries before dropping them.
			If ObjectId <> CurrentObjectId Then
				SaveToDisk()
				Items.Clear()
				CurrentObjectId = ObjectId
			End If

			' Load queries only when Items is empty, so later calls reuse the cached entries; if
			' the procedure returns no rows, each later call queries again.
			Load(ObjectId)

			' The returned list is new, but its elements are the cached instances, so changing
			' them changes what SaveToDisk later writes.
			Dim result As List(Of EditColumnProperty) = New List(Of EditColumnProperty)()
			For Each itm In Items
				If itm.ObjectID = ObjectId Then
					result.Add(itm)
				End If
			Next

			Return result
		End SyncLock
	End Function

	Public Function GetProperties(ByVal TreeMenuItem As TreeMenuItem) As IEnumerable(Of EditColumnProperty)
		If TreeMenuItem Is Nothing Then
			Throw New ArgumentNullException("TreeMenuItem", "514e8f285a26c54b87c98b19656deb3c")
		End If
		Return GetProperties(TreeMenuItem.Id)
	End Function

	Private Sub LoadOld()
		SyncLock Lock
			If Items.Count = 0 Then
				Dim file As String = System.IO.Path.Combine(Session.Documents.LocalUserAppDataPath, Session.Invoices.CurrentDatabase.Serialnumber & "_ColumnsWidth.xml")

				If System.IO.File.Exists(file) Then
					Dim ds As DataSet = New DataSet()
					ds.ReadXml(file)
					For Each r As DataRow In ds.Tables(0).Rows
						Dim ecp As EditColumnProperty = New EditColumnProperty() With {
							.ColumnName = r("columnname").ToString(),
							.DisplayIndex = CInt(r("displayindex")),
							.ObjectID = CType(r("ObjectId"), Guid),
							.Visible = CBool(r("Visible")),
							.Width = CInt(r("Width"))
						}
						Items.Add(ecp)
					Next
				End If
			End If
		End SyncLock
	End Sub

	Private Sub Load(ByVal objectId As Guid)
		SyncLock Lock
			If Items.Count = 0 Then
				Dim sp As SqlClient.SqlParameter() = New SqlClient.SqlParameter(1) {}
				sp(0) = New SqlClient.SqlParameter()
				sp(0).DbType = DbType.Guid
				sp(0).ParameterName = "@ObjectId"
				sp(0).Value = objectId
				sp(1) = New SqlClient.SqlParameter()
				sp(1).DbType = DbType.Guid
				sp(1).ParameterName = "@UserId"
				sp(1).Value = Session.Users.CurrentUser.Id

				Dim ds As DataSet = Session.Invoices.ExecuteSp("p_UserColumnSettings_Load", sp)
				If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
					For Each r As DataRow In ds.Tables(0).Rows
						Dim ecp As EditColumnProperty = New EditColumnProperty() With {
							.ColumnName = r("columnname").ToString(),
							.DisplayIndex = CInt(r("displayindex")),
							.ObjectID = CType(r("ObjectId"), Guid),
							.Visible = CBool(r("Visible")),
							.Width = CInt(r("Width"))
						}
						Items.Add(ecp)
					Next
				End If
			End If
		End SyncLock
	End Sub

	Private Function SaveColumnProperty(ByVal properties As List(Of EditColumnProperty)) As Boolean
		Dim helper As New EditColumnHelper()
		Dim data = New List(Of Entities.EditColumnProperty)
		For Each prop In properties
			Dim ecp = New Entities.EditColumnProperty() With {
				.ColumnName = prop.ColumnName,
				.DisplayIndex = prop.DisplayIndex,
				.ObjectID = prop.ObjectID,
				.Visible = prop.Visible,
				.Width = prop.Width
			}
			data.Add(ecp)
		Next

		' The lambda lets the helper run stored procedures through this session's invoice
		' connection; True is returned whenever the helper call does not throw.
		helper.SaveColumnProperty(data, Function(name, param) Session.Invoices.ExecuteSp(name, param), Session.Users.CurrentUser.Id)

		Return True
	End Function
	Private Function SaveColumnPropertyApi(ByVal properties As List(Of EditColumnProperty)) As Boolean
		Dim data = New List(Of BFOnline.Library.DTO.EditColumnProperty)
		For Each prop In properties
			Dim ecp = New BFOnline.Library.DTO.EditColumnProperty() With {
				.ColumnName = prop.ColumnName,
				.DisplayIndex = prop.DisplayIndex,
				.ObjectID = prop.ObjectID,
				.Visible = prop.Visible,
				.Width = prop.Width
			}
			data.Add(ecp)
		Next
		' This uses the shared session's API client, not the Session passed to the constructor.
		SharedSession.Session.ApiClient.SaveColumnSettings(data)

		Return True
	End Function

	Public Sub SaveToDiskProcess(ByVal items As List(Of EditColumnProperty))
		' Or does not short-circuit, so UseApi on the current database is read even when
		' UseApiCalls is already True.
		If SharedSession.Session.UseApiCalls Or SharedSession.Session.Invoices.CurrentDatabase.UseApi Then
			SaveColumnPropertyApi(items)
		Else
			SaveColumnProperty(items)
		End If
	End Sub

	Public Sub SaveToDisk()
		SyncLock Lock
			' Cloning under the lock gives the thread a snapshot, so a later Items.Clear or
			' SetProperty cannot change what it writes. Example: with three cached columns for
			' object A, a switch to B writes three clones in the background while Items is cleared
			' and B is loaded.
			Dim l As List(Of EditColumnProperty) = Items.Select(Function(x) CType(x.Clone(), EditColumnProperty)).ToList()
			If Items.Count > 0 AndAlso Session.Invoices.CurrentDatabase IsNot Nothing Then
				' The exception is caught inside the thread because an unhandled one there would
				' end the process; it is reported through the session instead.
				Dim t As New Thread(Sub()
										Try
											SaveToDiskProcess(l)
										Catch ex As Exception
											Me.Session.Exceptions.Report($"EditColumnProperties.SaveToDisk: {ex.Message}", ex)
										End Try
									End Sub)
				t.Start()
			End If
		End SyncLock
	End Sub

	Public Sub SetProperty(ByVal ObjectId As Guid, ByVal ColumnName As String, ByVal Width As Integer, ByVal Visible As Boolean, ByVal DisplayIndex As Integer)
		If ColumnName Is Nothing Then
			Throw New ArgumentNullException("ColumnName", "54d89f2f4aee5e4fb69ff3606a3b5974")
		End If
		SyncLock Lock
			If ObjectId <> CurrentObjectId Then
				SaveToDisk()
				Items.Clear()
				CurrentObjectId = ObjectId
			End If
			Load(ObjectId)
			For Each itm In Items
				' Names match ignoring case, so setting "AMOUNT" after "Amount" updates the same
				' entry; only the first match is changed.
				If itm.ObjectID = ObjectId AndAlso String.Equals(itm.ColumnName, ColumnName, StringComparison.OrdinalIgnoreCase) Then
					itm.Width = Width
					itm.Visible = Visible
					itm.DisplayIndex = DisplayIndex
					Return
				End If
			Next
			' When no entry matches, the column is appended and is written on the next save.
			Dim ecp As EditColumnProperty = New EditColumnProperty()
			ecp.ColumnName = ColumnName
			ecp.DisplayIndex = DisplayIndex
			ecp.ObjectID = ObjectId
			ecp.Visible = Visible
			ecp.Width = Width
			Items.Add(ecp)
		End SyncLock
	End Sub
End Class
