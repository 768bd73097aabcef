' Caches the features from p_Features_Load in two places: a Hashtable keyed by the upper-cased
' Key, and a list for enumeration. Both are filled on first use and again after ClearCache.
' Lookups upper-case the requested key, so they ignore case. The OCROPTIMIZEORDER feature is left
' out unless the configuration key UseOcrOptimizeFeature is "1".
Imports System.Collections

Public Class Features
	Dim _FeatureList As New List(Of Syveza.Entities.Feature)
	Dim _Features As New Hashtable
	Dim _session As Session

	Public Sub New(ByRef ses As Session)
		_session = ses
	End Sub
	Public Sub ClearCache()
		_Features.Clear()
		_FeatureList.Clear()
	End Sub
	Public Property Items() As List(Of Syveza.Entities.Feature)
		Get
			' Loading depends on the hashtable count, so if no features load, every access queries
			' again.
			If _Features.Count = 0 Then LoadFeatures()
			_FeatureList.Sort(AddressOf Comparer)
			Return _FeatureList
		End Get
		Set(ByVal value As List(Of Syveza.Entities.Feature))
			' The setter replaces only the list; the hashtable used for lookups stays unchanged.
			_FeatureList = value
		End Set
	End Property
	Private Function Comparer(ByVal x As Syveza.Entities.Feature, ByVal y As Syveza.Entities.Feature) As Integer
		' Comparing y to x sorts the names in descending order.
		Return y.Name.CompareTo(x.Name)
	End Function
	Public Function GetFeature(ByVal Key As String) As Syveza.Entities.Feature
		If _Features.Count = 0 Then LoadFeatures()
		If _Features.ContainsKey(Key.ToUpper) Then
			Return CType(_Features(Key.ToUpper), Syveza.Entities.Feature)
		Else
			' A missing key yields a new Feature holding only that key, so callers never get
			' Nothing.
			Dim fe As New Syveza.Entities.Feature(_session)
			fe.Key = Key
			Return fe
		End If
	End Function
	Public Function FeatureExists(ByVal Key As String) As Boolean
		If _Features.Count = 0 Then LoadFeatures()
		Return _Features.ContainsKey(Key.ToUpper)
	End Function

	Public Function IsEnabled(ByVal Key As String) As Boolean
		If Not FeatureExists(Key) Then Return False
		Return GetFeature(Key).Enabled
	End Function

    Private Sub LoadFeatures()
        Try
            _Features.Clear()
            _FeatureList.Clear()
            Dim ds As DataSet
            ds = _session.Invoices.ExecuteSp("p_Features_Load")
            If ds IsNot Nothing Then
                For Each r As DataRow In ds.Tables(0).Rows
                    Dim f As New Syveza.Entities.Feature(_session)
                    f.Id = CType(r("id"), Guid)
                    f.Key = r("keyvalue").ToString
                    f.Name = r("name").ToString
                    f.Type = CType(r("FeatureType"), FeatureType)
                    f.EnableCreate = CBool(r("securitycreate"))
                    f.EnableDelete = CBool(r("securitydelete"))
                    f.EnableExecute = CBool(r("securityexecute"))
                    f.EnableRead = CBool(r("securityread"))
                    f.EnableWrite = CBool(r("securitywrite"))
                    f.Enabled = CBool(r("Enabled"))
                    ' And does not short-circuit, so the configuration value is read for every
                    ' row.
                    If f.Key.ToUpper = "OCROPTIMIZEORDER" And SharedSession.Session.Configuration.GetKeyValue("UseOcrOptimizeFeature") <> "1" Then
                        'Do not add features to list.
                    Else
                        ' Hashtable.Add throws on a key that is already present; the catch reports
                        ' it, and the rows read up to that point stay loaded.
                        _Features.Add(f.Key.ToUpper, f)
                        _FeatureList.Add(f)
                    End If
                Next
            End If
        Catch ex As Exception
            _session.Exceptions.Report("AccessControl.LoadFeatures():" & ex.Message, ex)
        End Try
    End Sub
End Class
