''' <summary>
''' Loads the report list from p_GetAllExcelReportsName on first use and finds reports in it by
''' name. saveExcelReport records an order for a report through p_SaveExcelReportOrder. Null columns
''' become a new Guid, an empty string or False.
''' </summary>
Public Class ExcelReports
	Dim _session As Session
	Dim _ExcelReports As List(Of ExcelReport)

	Public Sub New(ByRef ses As Session)
		_session = ses
	End Sub

	Public Sub loadExcelReportsName()
		Try			
			' The list is created before the query, so after a failed load it stays empty rather
			' than Nothing, and the getters do not load again.
			_ExcelReports = New List(Of ExcelReport)
			Dim ds As DataSet = _session.Invoices.ExecuteSp("p_GetAllExcelReportsName")
			If ds.Tables.Count = 0 Then Return
			For Each r As DataRow In ds.Tables(0).Rows
				Dim ER As New ExcelReport
				If r("ID").Equals (DBNull.Value) Then
					' A null ID gets a fresh Guid, so that row's ID is different on each load.
					ER.ID = System.Guid.NewGuid
				Else
					ER.ID = CType(r("ID"), Guid)
				End If
				If r("Name").Equals (DBNull.Value) Then
					ER.Name = ""
				Else
					ER.Name = r("Name").ToString
				End If
				If r("Description").Equals (DBNull.Value) Then
					ER.Description = ""
				Else
					ER.Description = r("Description").ToString
				End If
				If r("Active").Equals (DBNull.Value) Then
					ER.IsActive = False
				Else
					ER.IsActive = CType(r("Active"), Boolean)
				End If
				_ExcelReports.Add(ER)
			Next
			Return
		Catch ex As Exception
			_session.Exceptions.Report("loadExcelReportsName():" & ex.Message, ex)
		End Try
	End Sub

	Public Function getExcelReports() As List(Of ExcelReport)
		If _ExcelReports Is Nothing Then
			loadExcelReportsName()
		End If
		Return _ExcelReports
	End Function

	Public Function getExcelReportByName(ByVal _Name As String) As ExcelReport
		If _ExcelReports Is Nothing Then
			loadExcelReportsName()
		End If
		For Each Report In _ExcelReports
			If Report.Name = _Name Then
				Return Report
			End If
		Next
		Return Nothing
	End Function

	Public Function saveExcelReport(Report_ID As Guid, User_ID As Guid, email As String, Receive_Date As Date) As Boolean
		Try
			Dim qp As New List(Of Syveza.Entities.QueryParameter)
			qp.Add (New Syveza.Entities.QueryParameter("@Report_ID",DbType.Guid, Report_ID))
			qp.Add (New Syveza.Entities.QueryParameter("@User_ID",DbType.Guid, User_ID))
			qp.Add (New Syveza.Entities.QueryParameter("@Email",DbType.String, email))
			qp.Add (New Syveza.Entities.QueryParameter("@Receive_Date",DbType.Date, Receive_Date))
			Dim ds As DataSet = _session.Invoices.ExecuteSp("p_SaveExcelReportOrder",qp)
			' The result is True only when the procedure returns no result table; on an exception
			' the function ends without a Return and so yields False.
			If ds.Tables.Count = 0 Then
				Return True
			End If
			Return False
		Catch ex As Exception
			_session.Exceptions.Report("Syveza.ExcelReports.saveExcelReport(" & Report_ID.ToString & "):" & ex.Message, ex)
			Exit Try
		End Try
	End Function

End Class
