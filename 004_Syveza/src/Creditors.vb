' Keeps a session's creditors and serves them three ways: as entity objects, as a DataSet, or
' through single lookups. LoadItems is the shared step. Item, Items, splitCreditors and the
' deprecated ItemsAsDataset all call it before reading _Items. Setting _Items to Nothing, or a
' failed load, is what makes it fetch again. The _ItemsHasChanged flag links LoadItems and Delete
' to the cached _dsItems, so the deprecated DataSet is rebuilt only after the list changes.
' Deletes, email lookups and split queries go to stored procedures through the session's Invoices
' object. Number, key and name lookups go straight to the API client.
Imports System.Data.SqlClient
Imports Syveza.Invoices

''' <summary>
''' Holds the creditors for one session. Without deprecated, loading, saving and cache clearing
''' raise events for handlers to do the work, and _Items is made from what the handlers loaded. With
''' deprecated, creditors are fetched from the service into _Items and turned into a DataSet here.
''' </summary>
Public Class Creditors

    Public LastFetchTime As DateTime

    ''' <summary>
    ''' Nothing here means "not loaded". LoadItems treats Nothing as the signal to fetch, which is
    ''' why splitCreditors and the default path clear it first.
    ''' </summary>
    Private _Items As List(Of Syveza.Entities.Creditor)
    Private _ds As DataSet
    ''' <summary>
    ''' The DataSet last built on the deprecated path. It is returned as it stands while
    ''' _ItemsHasChanged is False.
    ''' </summary>
    Private _dsItems As DataSet

    ''' <summary>
    ''' Set True by LoadItems after a fetch, by its failure handler and by Delete. Set False only
    ''' after ItemsAsDataset rebuilds _dsItems, so the first deprecated request always builds a
    ''' table.
    ''' </summary>
    Private _ItemsHasChanged As Boolean = True
    ''' <summary>
    ''' Set when a LoadItems fetch throws. It forces the next deprecated LoadItems to fetch again
    ''' even though _Items is no longer Nothing.
    ''' </summary>
    Private _ItemsLoadFailed As Boolean = False
    Private _session As Session

    Public ItemsHasLoaded As Boolean = False

    ''' <summary>
    ''' LoadItems reads this on the default path as its source. If no handler has set it, the For
    ''' Each over Nothing throws inside LoadItems' Try, and the load is marked failed with an empty
    ''' list.
    ''' </summary>
    Public CachedItems As List(Of BFOnline.Library.DTO.CreditorInfo)
    Public CachedDataSet As DataSet

    ' Starts True, as _ItemsHasChanged does, so the first table the handlers are asked for is built.
    Public ItemsHasChanged As Boolean = True

    ''' <summary>
    ''' Stored-procedure calls and exception reports go through this session. The number, key and
    ''' name lookups and the reflection in ItemsAsDataset use SharedSession.Session instead.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Event ClearCacheEvent()
    Public Event LoadDataEvent()
    Public Event LoadDataSet()
    Public Event RefreshUpdatedCreditorsEvent()
    Public Event InitializeCreditorsFormEvent(ByVal searchMode As Boolean, ByVal searchString As String)
    Public Event onSaveCreditor(ByVal Creditor As BFOnline.Library.DTO.CreditorInfo)

    ''' <summary>
    ''' Only raises the event. _Items, _dsItems and the flags are left as they are, so the
    ''' deprecated caches are not cleared by this call.
    ''' </summary>
    Public Sub ClearCache()
        RaiseEvent ClearCacheEvent()
    End Sub

    ''' <summary>
    ''' Returns dataset
    ''' </summary>
    Public Function ItemsAsDataset(Optional ByVal deprecated As Boolean = False) As DataSet
        ' Without deprecated, this raises LoadDataSet and returns the table its handlers built. The
        ' table is built here only on the deprecated path.
        If Not deprecated Then
            RaiseEvent LoadDataSet()
            ' Returned exactly as the handlers left it, so it is Nothing if no handler set it.
            Return CachedDataSet
        Else
            ' While the flag is False the cached _dsItems comes back without calling LoadItems.
            ' Changes made elsewhere show up only after Delete, splitCreditors or a load sets the
            ' flag.
            If _ItemsHasChanged = False Then Return _dsItems

            'Eksekver load sub
            LoadItems(deprecated)

            'Opbyg dataset
            Dim ds As New DataSet
            ' The table gets no name, so callers reach it as Tables(0).
            Dim tbl As DataTable = ds.Tables.Add

            ' One column is made per public property of Entities.Creditor, typed by that property.
            ' The rows below are assigned by column name, so each name used there must exist as a
            ' property, or the assignment throws.
            For Each p As System.Reflection.PropertyInfo In _
            New Entities.Creditor(SharedSession.Session).GetType.GetProperties _
            (System.Reflection.BindingFlags.Instance Or _
             System.Reflection.BindingFlags.Static Or _
             System.Reflection.BindingFlags.Public _
             )
                tbl.Columns.Add(p.Name, p.PropertyType)
            Next

            ' Rows follow the order of _Items, which is the order the source returned.
            For Each Creditor As Syveza.Entities.Creditor In _Items
                Dim currentrow As DataRow = tbl.Rows.Add

                currentrow.Item("Address1") = Creditor.Address1
                currentrow.Item("Address2") = Creditor.Address2
                currentrow.Item("City") = Creditor.City
                currentrow.Item("ContactEmail") = Creditor.ContactEmail
                currentrow.Item("ContactName") = Creditor.ContactName
                currentrow.Item("ContactPhone") = Creditor.ContactPhone
                currentrow.Item("CreditorNumber") = Creditor.CreditorNumber
                currentrow.Item("CurrencyCode") = Creditor.CurrencyCode
                currentrow.Item("CVR") = Creditor.CVR
                currentrow.Item("DefaultAccount") = Creditor.DefaultAccount
                currentrow.Item("FlowProfileId") = Creditor.FlowProfileId
                currentrow.Item("id") = Creditor.id
                currentrow.Item("ImportKey") = Creditor.ImportKey
                currentrow.Item("InvoiceEmail") = Creditor.InvoiceEmail
                currentrow.Item("Name") = Creditor.Name
                currentrow.Item("Note") = Creditor.Note
                currentrow.Item("PaymentDays") = Creditor.PaymentDays
                currentrow.Item("PhoneNumber") = Creditor.PhoneNumber
                currentrow.Item("WebSite") = Creditor.WebSite
                currentrow.Item("ZipCode") = Creditor.ZipCode
                ' Text fields
                currentrow.Item("txt1") = Creditor.Txt1
                currentrow.Item("txt2") = Creditor.Txt2
                currentrow.Item("txt3") = Creditor.Txt3
                currentrow.Item("txt4") = Creditor.Txt4
                currentrow.Item("txt5") = Creditor.Txt5
                currentrow.Item("txt6") = Creditor.Txt6
                currentrow.Item("txt7") = Creditor.Txt7
                currentrow.Item("txt8") = Creditor.Txt8
                currentrow.Item("txt9") = Creditor.Txt9
                currentrow.Item("txt10") = Creditor.Txt10
                ' Bool fields
                currentrow.Item("bol1") = Creditor.Bol1
                currentrow.Item("bol2") = Creditor.Bol2
                currentrow.Item("bol3") = Creditor.Bol3
                currentrow.Item("bol4") = Creditor.Bol4
                currentrow.Item("bol5") = Creditor.Bol5
                currentrow.Item("bol6") = Creditor.Bol6
                currentrow.Item("bol7") = Creditor.Bol7
                currentrow.Item("bol8") = Creditor.Bol8
                currentrow.Item("bol9") = Creditor.Bol9
                currentrow.Item("bol10") = Creditor.Bol10
                ' Date fields
                currentrow.Item("date1") = Creditor.Date1
                currentrow.Item("date2") = Creditor.Date2
                currentrow.Item("date3") = Creditor.Date3
                currentrow.Item("date4") = Creditor.Date4
                currentrow.Item("date5") = Creditor.Date5
                currentrow.Item("date6") = Creditor.Date6
                currentrow.Item("date7") = Creditor.Date7
                currentrow.Item("date8") = Creditor.Date8
                currentrow.Item("date9") = Creditor.Date9
                currentrow.Item("date10") = Creditor.Date10
                ' Split invoice fields
                currentrow.Item("SplitInvoice_Use") = Creditor.IsSplit
                currentrow.Item("SplitInvoice_FinanceAccount") = Creditor.IntercompanyAccount
                currentrow.Item("Country") = Creditor.Country
                currentrow.Item("CountryCode") = Creditor.CountryCode
                currentrow.Item("RisikaAssessment") = Creditor.RisikaAssessment
                ' This copy is always replaced below by an image chosen from the assessment score.
                currentrow.Item("Risk") = Creditor.Risk
                ' Score mapping: LOW gives green, MEDIUM yellow and HIGH red. No assessment, a
                ' Nothing score or any other text gives grey. For example, a score of "HIGH"
                ' stores My.Resources.Risika_red.
                If (Creditor.RisikaAssessment IsNot Nothing) Then
                    If Creditor.RisikaAssessment.GetScore Is Nothing Then
                        currentrow.Item("Risk") = My.Resources.Risika_grey
                    Else
                        Select Case Creditor.RisikaAssessment.GetScore
                            Case "LOW"
                                currentrow.Item("Risk") = My.Resources.Risika_green
                            Case "MEDIUM"
                                currentrow.Item("Risk") = My.Resources.Risika_yellow
                            Case "HIGH"
                                currentrow.Item("Risk") = My.Resources.Risika_red
                            Case Else
                                currentrow.Item("Risk") = My.Resources.Risika_grey
                        End Select
                    End If
                Else
                    currentrow.Item("Risk") = My.Resources.Risika_grey
                End If
            Next

            ' The table is cached and the flag cleared. The next deprecated call returns this same
            ' DataSet object until something marks the list changed.
            _dsItems = ds
            _ItemsHasChanged = False
            Return ds
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Forwards both arguments unchanged to the handlers.
    ''' </summary>
    Public Sub InitializeCreditorsForm(ByVal searchMode As Boolean, ByVal searchString As String)
        RaiseEvent InitializeCreditorsFormEvent(searchMode, searchString)
    End Sub

    ''' <summary>
    ''' Reads one column of one creditor straight from the creditors table by id. It returns an
    ''' empty string when there is no DataSet, no table or no row, and also when anything throws,
    ''' because the Catch is empty. A DBNull value also becomes empty through ToString.
    ''' </summary>
    Public Function GetColumnvalue(ByVal Creditor As Syveza.Entities.Creditor, ByVal Columnname As String) As String
        'Find kolonne værdi
        Dim retval As String = String.Empty
        Dim sql As String

        Try
            ' The column name is wrapped in brackets with any "]" doubled, so "a]b" becomes
            ' [a]]b]. The id is inserted as the Guid's text inside quotes.
            sql = "select [" + Columnname.Replace("]", "]]") + "] from creditors where id ='" + Creditor.id.ToString + "'"

            Dim ds As DataSet = _session.Invoices.ExecuteSQL(sql)

            If ds Is Nothing Then
                Return retval
            End If

            If ds.Tables.Count = 0 Then
                Return retval
            End If

            If ds.Tables(0).Rows.Count = 0 Then
                Return retval
            End If

            ' Only the first row is read, using the same column name that was passed in.
            retval = ds.Tables(0).Rows.Item(0)(Columnname).ToString

        Catch ex As Exception

        End Try

        Return retval

    End Function

    ''' <summary>
    ''' Delete creditor from db
    ''' </summary>
    Public Sub Delete(ByVal Item As Syveza.Entities.Creditor)

        ' Deletes through p_Creditors_delete with the id as a Guid parameter, then drops the item
        ' from the in-memory list if it is there.
        Try

            Dim params(0) As SqlParameter
            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@id"
            params(0).Value = Item.id

            _session.Invoices.ExecuteSp("p_Creditors_delete", params)

            ' The list is adjusted only after the procedure returns without throwing. A list that
            ' is not yet loaded stays Nothing.
            If _Items IsNot Nothing AndAlso _Items.Contains(Item) = True Then
                _Items.Remove(Item)
            End If

            ' Marks the deprecated DataSet stale, so the next ItemsAsDataset(True) rebuilds it
            ' without the deleted row.
            _ItemsHasChanged = True

        Catch ex As Exception
            ' Callers get a plain Exception that carries only the message, not the original
            ' exception type or stack trace. Item, Items and splitCreditors wrap errors the same
            ' way.
            Throw New System.Exception(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Forces a fresh fetch from the service, then returns only the creditors whose IsSplit is
    ''' True. The fetched list also replaces the one the other methods read.
    ''' </summary>
    Public Function splitCreditors() As List(Of Syveza.Entities.Creditor)
        Try
            Dim result As New List(Of Syveza.Entities.Creditor)

            ' Clearing _Items is what makes the deprecated LoadItems fetch; without it, a list
            ' already loaded would be reused.
            _Items = Nothing

            ' LoadItems catches its own errors. After a failed fetch this loop therefore runs over
            ' the empty or partial list instead of throwing.
            LoadItems(True)

            For Each c As Syveza.Entities.Creditor In _Items
                If (c.IsSplit) Then
                    result.Add(c)
                End If
            Next

            Return result
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    Public Function Item(ByVal id As Guid, Optional ByVal deprecated As Boolean = False) As Syveza.Entities.Creditor
        Try

            ' With deprecated False, this raises LoadDataEvent and searches the creditors its
            ' handlers loaded. An id not in the list returns Nothing.
            LoadItems(deprecated)
            ' Linear search in list order; the first creditor with a matching id is returned.
            For Each cred As Syveza.Entities.Creditor In _Items
                If cred.id = id Then
                    Return cred
                End If
            Next

            Return Nothing
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Load the updates creditors
    ''' </summary>
    Public Sub RefreshUpdatedCreditors()
        ' Only raises the event; no list or flag in this class changes.
        RaiseEvent RefreshUpdatedCreditorsEvent()
    End Sub

    ''' <summary>
    ''' Indlæser kreditorer
    ''' </summary>
    Public Sub LoadItems(Optional ByVal deprecated As Boolean = False)

        ' On the default path _Items is cleared on every call, so the list is rebuilt from
        ' CachedItems each time. On the deprecated path a list that loaded without error is
        ' reused.
        If Not deprecated Then
            ' The handlers load the creditors into CachedItems; the list is made from those below.
            RaiseEvent LoadDataEvent()
            _Items = Nothing
        End If
            Try

                ' Fetching happens while _Items is Nothing or the last fetch failed. The list is
                ' created before GetCreditors runs, so a failure during the fetch leaves it empty
                ' or partly filled. It is then fetched again on the next call.
                If _Items Is Nothing = True OrElse _ItemsLoadFailed Then
                    ' The flag is reset before the attempt, so it is set again only by a new
                    ' failure.
                    _ItemsLoadFailed = False
                    _Items = New List(Of Syveza.Entities.Creditor)

                    Dim Creditors As List(Of BFOnline.Library.DTO.CreditorInfo)

                    ' deprecated chooses the source: the API client called with Nothing, or
                    ' CachedItems as the LoadDataEvent handlers left it.
                    Creditors = If(deprecated, _session.ApiClient.GetCreditors(Nothing), CachedItems)

                    For Each dsRow As BFOnline.Library.DTO.CreditorInfo In Creditors

                        Dim newItem As New Syveza.Entities.Creditor(_session)
                        newItem.id = dsRow.id
                        ' Fields converted with a bare ToString throw if the source value is
                        ' Nothing. The Catch then marks the load failed, and _Items keeps only the
                        ' creditors added before that point.
                        newItem.CreditorNumber = dsRow.CreditorNumber.ToString
                        newItem.CVR = dsRow.CVR.ToString
                        newItem.Name = dsRow.Name.ToString
                        newItem.Address1 = dsRow.Address1.ToString
                        newItem.Address2 = dsRow.Address2.ToString
                        newItem.ZipCode = dsRow.ZipCode.ToString
                        newItem.City = dsRow.City.ToString
                        newItem.PhoneNumber = dsRow.PhoneNumber.ToString
                        newItem.ContactName = dsRow.ContactName.ToString
                        newItem.ContactEmail = dsRow.ContactEmail.ToString
                        newItem.ContactPhone = dsRow.ContactPhone.ToString
                        newItem.WebSite = dsRow.WebSite.ToString
                        ' Note is copied only in the Else branch. A creditor whose PaymentDays is
                        ' DBNull therefore keeps the entity's own Note.
                        If IsDBNull(dsRow.PaymentDays) Then
                            ' Check for empty payment days
                            newItem.PaymentDays = 0
                        Else
                            newItem.PaymentDays = dsRow.PaymentDays
                            newItem.Note = dsRow.Note.ToString
                        End If
                        ' Optional text fields become an empty string when missing, so users of
                        ' the entity never see Nothing for them.
                        If dsRow.ImportKey Is Nothing Then
                            newItem.ImportKey = ""
                        Else
                            newItem.ImportKey = dsRow.ImportKey.ToString
                        End If

                        newItem.CurrencyCode = dsRow.CurrencyCode.ToString
                        ' DefaultUserName is also checked against DBNull.Value, so either missing
                        ' form becomes an empty string.
                        If dsRow.DefaultUserName Is Nothing Then
                            newItem.DefaultUserName = ""
                        ElseIf dsRow.DefaultUserName.Equals(DBNull.Value) Then
                            newItem.DefaultUserName = ""
                        Else
                            newItem.DefaultUserName = dsRow.DefaultUserName.ToString
                        End If

                        ' An empty Guid is kept as it is. Any other value is rebuilt by parsing
                        ' its own text, which gives the same Guid.
                        If dsRow.FlowProfileId = Guid.Empty Then
                            newItem.FlowProfileId = [Guid].Empty
                        Else
                            newItem.FlowProfileId = New Guid(dsRow.FlowProfileId.ToString)
                        End If

                        If dsRow.InvoiceEmail Is Nothing Then
                            newItem.InvoiceEmail = String.Empty
                        Else
                            newItem.InvoiceEmail = dsRow.InvoiceEmail.ToString
                        End If
                        If dsRow.DefaultAccount Is Nothing Then
                            newItem.DefaultAccount = String.Empty
                        Else
                            newItem.DefaultAccount = dsRow.DefaultAccount.ToString
                        End If
                        If dsRow.OCRString Is Nothing Then
                            newItem.OCRString = String.Empty
                        Else
                            newItem.OCRString = dsRow.OCRString.ToString
                        End If
                        ' Text fields
                        If dsRow.Txt1 Is Nothing Then
                            newItem.Txt1 = String.Empty
                        Else
                            newItem.Txt1 = dsRow.Txt1.ToString
                        End If
                        If dsRow.Txt2 Is Nothing Then
                            newItem.Txt2 = String.Empty
                        Else
                            newItem.Txt2 = dsRow.Txt2.ToString
                        End If
                        If dsRow.Txt3 Is Nothing Then
                            newItem.Txt3 = String.Empty
                        Else
                            newItem.Txt3 = dsRow.Txt3.ToString
                        End If
                        If dsRow.Txt4 Is Nothing Then
                            newItem.Txt4 = String.Empty
                        Else
                            newItem.Txt4 = dsRow.Txt4.ToString
                        End If
                        If dsRow.Txt5 Is Nothing Then
                            newItem.Txt5 = String.Empty
                        Else
                            newItem.Txt5 = dsRow.Txt5.ToString
                        End If
                        If dsRow.Txt6 Is Nothing Then
                            newItem.Txt6 = String.Empty
                        Else
                            newItem.Txt6 = dsRow.Txt6.ToString
                        End If
                        If dsRow.Txt7 Is Nothing Then
                            newItem.Txt7 = String.Empty
                        Else
                            newItem.Txt7 = dsRow.Txt7.ToString
                        End If
                        If dsRow.Txt8 Is Nothing Then
                            newItem.Txt8 = String.Empty
                        Else
                            newItem.Txt8 = dsRow.Txt8.ToString
                        End If
                        If dsRow.Txt9 Is Nothing Then
                            newItem.Txt9 = String.Empty
                        Else
                            newItem.Txt9 = dsRow.Txt9.ToString
                        End If
                        If dsRow.Txt10 Is Nothing Then
                            newItem.Txt10 = String.Empty
                        Else
                            newItem.Txt10 = dsRow.Txt10.ToString
                        End If
                        ' Bol fields
                        If dsRow.Bol1 = False Then
                            newItem.Bol1 = False
                        Else
                            newItem.Bol1 = dsRow.Bol1
                        End If
                        If dsRow.Bol2 = False Then
                            newItem.Bol2 = False
                        Else
                            newItem.Bol2 = dsRow.Bol2
                        End If
                        If dsRow.Bol3 = False Then
                            newItem.Bol3 = False
                        Else
                            newItem.Bol3 = dsRow.Bol3
                        End If
                        If dsRow.Bol4 = False Then
                            newItem.Bol4 = False
                        Else
                            newItem.Bol4 = dsRow.Bol4
                        End If
                        If dsRow.Bol5 = False Then
                            newItem.Bol5 = False
                        Else
                            newItem.Bol5 = dsRow.Bol5
                        End If
                        If dsRow.Bol6 = False Then
                            newItem.Bol6 = False
                        Else
                            newItem.Bol6 = dsRow.Bol6
                        End If
                        If dsRow.Bol7 = False Then
                            newItem.Bol7 = False
                        Else
                            newItem.Bol7 = dsRow.Bol7
                        End If
                        If dsRow.Bol8 = False Then
                            newItem.Bol8 = False
                        Else
                            newItem.Bol8 = dsRow.Bol8
                        End If
                        If dsRow.Bol9 = False Then
                            newItem.Bol9 = False
                        Else
                            newItem.Bol9 = dsRow.Bol9
                        End If
                        If dsRow.Bol10 = False Then
                            newItem.Bol10 = False
                        Else
                            newItem.Bol10 = dsRow.Bol10
                        End If

                        'tilføjet split flag
                        newItem.IsSplit = dsRow.SplitInvoice_Use
                        newItem.IntercompanyAccount = dsRow.IntercompanyAccount
                        newItem.SplitInvoice_Use = dsRow.SplitInvoice_Use
                        newItem.SplitInvoice_FinanceAccount = dsRow.IntercompanyAccount
                        newItem.Country = dsRow.Country.ToString
                        newItem.CountryCode = dsRow.CountryCode.ToString
                        newItem.AccountNumber = dsRow.AccountNumber.ToString
                        newItem.SWIFT_BIC = dsRow.SWIFT_BIC.ToString

                        ' A date equal to Nothing, the type's default, is skipped, so the entity
                        ' keeps its own default for that date.
                        If dsRow.Date1 <> Nothing Then
                            newItem.Date1 = dsRow.Date1
                        End If
                        If dsRow.Date2 <> Nothing Then
                            newItem.Date2 = dsRow.Date2
                        End If
                        If dsRow.Date3 <> Nothing Then
                            newItem.Date3 = dsRow.Date3
                        End If
                        If dsRow.Date4 <> Nothing Then
                            newItem.Date4 = dsRow.Date4
                        End If
                        If dsRow.Date5 <> Nothing Then
                            newItem.Date5 = dsRow.Date5
                        End If
                        If dsRow.Date6 <> Nothing Then
                            newItem.Date6 = dsRow.Date6
                        End If
                        If dsRow.Date7 <> Nothing Then
                            newItem.Date7 = dsRow.Date7
                        End If
                        If dsRow.Date8 <> Nothing Then
                            newItem.Date8 = dsRow.Date8
                        End If
                        If dsRow.Date9 <> Nothing Then
                            newItem.Date9 = dsRow.Date9
                        End If
                        If dsRow.Date10 <> Nothing Then
                            newItem.Date10 = dsRow.Date10
                        End If

                        newItem.OIONotificationSend = dsRow.OIONotificationSend
                        newItem.RisikaAssessment = dsRow.RisikaAssessment
                        ' Items are added one at a time, which is why a throw midway leaves a
                        ' partly filled list.
                        _Items.Add(newItem)
                        newItem = Nothing
                    Next

                    ' Tells ItemsAsDataset that _dsItems no longer matches the list.
                    _ItemsHasChanged = True
                End If
            Catch ex As Exception
                ' The failure is reported, not rethrown. The failed flag makes the next deprecated
                ' LoadItems fetch again, and callers such as Item and Items see whatever the list
                ' holds.
                _ItemsLoadFailed = True
                _ItemsHasChanged = True
                _session.Exceptions.Report("Creditors.LoadItems():" & ex.Message, ex)
            End Try
    End Sub

    ''' <summary>
    ''' Looks up one creditor by number through the API client. A result whose id is Guid.Empty
    ''' counts as not found, so callers get Nothing both for no result and for an empty one.
    ''' </summary>
    Public Function GetByNumber(ByVal number As String) As BFOnline.Library.DTO.CreditorInfo
        Dim result = SharedSession.Session.ApiClient.GetCreditorByNumber(number)
        If (result IsNot Nothing) Then
            If (result.id <> Guid.Empty) Then
                Return result
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Same not-found rule as GetByNumber, applied to a lookup by key.
    ''' </summary>
    Public Function GetByKey(ByVal Key As String) As BFOnline.Library.DTO.CreditorInfo
        Dim result = SharedSession.Session.ApiClient.GetCreditorByKey(Key)
        If (result IsNot Nothing) Then
            If (result.id <> Guid.Empty) Then
                Return result
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Same not-found rule as GetByNumber, applied to a lookup by name.
    ''' </summary>
    Public Function GetByName(ByVal Creditorname As String) As BFOnline.Library.DTO.CreditorInfo
        Dim result = SharedSession.Session.ApiClient.GetCreditorByName(Creditorname)
        If (result IsNot Nothing) Then
            If (result.id <> Guid.Empty) Then
                Return result
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    Public Function GetByInvoiceEmailDomain(ByVal Email As String) As Syveza.Entities.Creditor
        Dim domain As String = String.Empty
        If Email.Contains("@") Then
            domain = Email.Split("@"c)(1).ToLower
        Else
            domain = "@" & Email
        End If

        Try

            Dim params(0) As SqlParameter
            params(0) = New SqlParameter
            params(0).DbType = DbType.String
            params(0).ParameterName = "@Email"
            params(0).Value = domain

            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Creditor_GetByInvoiceEmail", params)

            ' No DataSet, no table or no row gives Nothing. When several rows match, only the
            ' first is used.
            If ds Is Nothing Then Return Nothing
            If ds.Tables.Count = 0 Then Return Nothing
            If ds.Tables.Item(0).Rows.Count = 0 Then Return Nothing

            Dim Row As DataRow
            Dim oCreditor As Entities.Creditor
            Dim oCreditorID As Guid

            Row = ds.Tables(0).Rows.Item(0)
            oCreditorID = Row("id")
            ' This resolves through the session's Creditors with deprecated False, which raises
            ' LoadDataEvent before searching. A non-Guid or DBNull id lands in the Catch and
            ' returns Nothing.
            oCreditor = _session.Creditors.Item(oCreditorID, False)
            Return oCreditor

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetByInvoiceEmailDomain, but the address is sent unchanged. The id is
    ''' resolved through this instance's Item rather than through the session's Creditors.
    ''' </summary>
    Public Function GetByInvoiceEmail(ByVal Email As String) As Syveza.Entities.Creditor
        Try

            Dim params(0) As SqlParameter
            params(0) = New SqlParameter
            params(0).DbType = DbType.String
            params(0).ParameterName = "@Email"
            params(0).Value = Email

            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Creditor_GetByInvoiceEmail", params)

            If ds Is Nothing Then Return Nothing
            If ds.Tables.Count = 0 Then Return Nothing
            If ds.Tables.Item(0).Rows.Count = 0 Then Return Nothing

            Dim Row As DataRow
            Dim oCreditor As Entities.Creditor
            Dim oCreditorID As Guid

            Row = ds.Tables(0).Rows.Item(0)
            oCreditorID = Row("id")
            oCreditor = Item(oCreditorID, False)
            Return oCreditor

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the live _Items list, not a copy. Changes a caller makes to it show up in later
    ''' lookups until the list is reloaded.
    ''' </summary>
    Public Function Items(Optional ByVal deprecated As Boolean = False) As List(Of Syveza.Entities.Creditor)
        Try
            LoadItems(deprecated)
            Return _Items
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Only raises onSaveCreditor with the DTO. _Items, _dsItems and the changed flag are not
    ''' touched here, so in-memory lists show the save only after a reload.
    ''' </summary>
    Public Sub Save(ByVal Item As BFOnline.Library.DTO.CreditorInfo)
        RaiseEvent onSaveCreditor(Item)
    End Sub

    ''' <summary>
    ''' Runs p_Creditors_GetInvoices against the local destination with the creditor's id. A result
    ''' without data returns Nothing, and so does any failure, which is also reported.
    ''' </summary>
    Public Function GetInvoices(ByVal Cred As Syveza.Entities.Creditor) As DataSet
        Try
            Dim params As New List(Of Syveza.Entities.QueryParameter)
            params.Add(New Syveza.Entities.QueryParameter("@id", DbType.Guid, Cred.id))
            Dim result As New Syveza.Entities.DataResult("p_Creditors_GetInvoices",
                                                params, Syveza.Entities.QueryDestination.Local, _session)

            If result.HasData = True Then
                Return result.Ds
            End If
            Return Nothing
        Catch ex As Exception
            _session.Exceptions.Report("Creditors.GetInvoices():" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs p_getSplitsByCreditorNo with the creditor number as a string parameter. Errors are
    ''' reported with the number in the message and become Nothing.
    ''' </summary>
    Public Function getSplitsByCreditorNo(ByVal creditorNo As String) As DataSet
        Dim result As DataSet
        Try
            Dim params As New List(Of Syveza.Entities.QueryParameter)
            params.Add(New Syveza.Entities.QueryParameter("@CreditorNo", DbType.String, creditorNo))

            ' This ExecuteSp call takes a List of QueryParameter, unlike the SqlParameter array
            ' used by Delete and the email lookups.
            result = _session.Invoices.ExecuteSp("p_getSplitsByCreditorNo", params)
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Creditors.getSplitsByCreditorNo(" & creditorNo & ";  ):" & ex.Message, ex)
            result = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Same shape as getSplitsByCreditorNo; only the procedure name differs.
    ''' </summary>
    Public Function getSplitsByCreditorNo_V2(ByVal creditorNo As String) As DataSet
        Dim result As DataSet
        Try
            Dim params As New List(Of Syveza.Entities.QueryParameter)
            params.Add(New Syveza.Entities.QueryParameter("@CreditorNo", DbType.String, creditorNo))

            result = _session.Invoices.ExecuteSp("p_getSplitsByCreditorNo_V2", params)
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Creditors.getSplitsByCreditorNo_V2(" & creditorNo & ";  ):" & ex.Message, ex)
            result = Nothing
        End Try
        Return result
    End Function
End Class
