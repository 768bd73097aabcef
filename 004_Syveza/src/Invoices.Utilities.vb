' Gathers helper members of the Invoices class, most of which wrap stored procedures: each builds
' a SqlParameter array, hands it to ExecuteSp, and then turns the returned DataSet into a list or
' passes it through. Server databases are listed either through the session's API client or
' through the server procedure p_getDatabases, and servers are read from an XML file. Column
' mappings and procedure parameter lists are cached in _OIOColumnMappings and _ProcParameters, so
' repeated lookups skip the database. Other members overwrite and delete files, print files, parse
' compact date strings, count duplicate invoices, and raise events that listeners act on.
Imports System.IO
Imports System.IO.FileStream
Imports System.Collections.Generic
Imports Syveza.BFOnline.Library.Enumerations
Imports Syveza.Entities
Imports Syveza.BFOnline.Library.DTO
Imports Syveza.BFOnline.Library.Interfaces
Imports Syveza.BFOnline.Library.Odette
Imports System.Drawing.Imaging
Imports Syveza.BFOnline.Library.DTO.Documents
Imports System.Data.SqlClient

Partial Public Class Invoices


    ''' <summary>
    ''' Builds a ServerDatabase from each ServerDatabaseInfo record and sets CustomerId after
    ''' construction. The remoting call also runs inside this Try, so a failure on either path gives
    ''' Nothing, while an empty listing gives an empty list.
    ''' </summary>
    Public Function GetDatabases(ByVal Serialnumber As String) As List(Of ServerDatabase)
        Try
            ' A non-empty ApiUrl lists databases through the API client; otherwise the
            ' remoting path is used. Any exception is reported and returns Nothing instead of a list.
            If _session.Databases.ApiUrl.Length > 0 Then
                Dim dbInfo As List(Of ServerDatabaseInfo) = _session.ApiClient.GetDatabases(Serialnumber, _session.Databases.ApiUrl)
                Dim result As New List(Of ServerDatabase)
                ' A Nothing reply from the API is treated like an empty listing rather than as an
                ' error.
                If dbInfo IsNot Nothing Then
                    For Each db As ServerDatabaseInfo In dbInfo
                        Dim ndb As New ServerDatabase(db.SerialNumber, db.DisplayName, db.Description, db.CustomerName, db.Icon, db.strDbType, db.CustomerEan, db.CustomerCvr, db.ApiUrl, db.UseApi, db.MobileHostName, _session)
                        ndb.CustomerId = db.CustomerId
                        result.Add(ndb)
                    Next
                End If
                Return result
            Else
                Return GetDatabasesRemoting(Serialnumber)
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetDatabases(Serialnumber=" & Serialnumber & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The database with this serial number among those GetDatabases lists for it, or Nothing.
    ''' </summary>
    Public Function GetDatabase(ByVal Serialnumber As String) As ServerDatabase
        Dim databases As List(Of ServerDatabase) = GetDatabases(Serialnumber)
        If databases Is Nothing Then Return Nothing
        ' Nothing from GetDatabases means the listing failed. FirstOrDefault also gives Nothing
        ' when no listed entry carries this serial number.
        Return databases.FirstOrDefault(Function(db) db.Serialnumber = Serialnumber)
    End Function

    ''' <summary>
    ''' The databases of a server, read from its server database over Remoting (p_getDatabases).
    ''' </summary>
    Private Function GetDatabasesRemoting(ByVal Serialnumber As String) As List(Of ServerDatabase)
        ' Sends one parameter, @Serialnumber. Each row feeds the shorter ServerDatabase
        ' constructor, so customer EAN, CVR, API URL and mobile host name are not passed on this
        ' path.
        Dim CP(0) As SqlParameter
        CP(0) = New SqlParameter()
        CP(0).DbType = DbType.String
        CP(0).ParameterName = "@Serialnumber"
        CP(0).Value = Serialnumber
        Dim result As New List(Of ServerDatabase)
        Dim DS As DataSet = New Entities.Database(_session).ExecuteSpServer("p_getDatabases", CP)
        ' A missing DataSet, or one with no tables, gives an empty list rather than Nothing.
        If DS IsNot Nothing AndAlso DS.Tables.Count > 0 Then
            For Each DR As DataRow In DS.Tables(0).Rows
                result.Add(New ServerDatabase(DR("SerialNumber").ToString, DR("DisplayName").ToString, DR("Description").ToString, DR("CustomerName").ToString, DR("Icon").ToString, DR("DbType").ToString, _session))
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Filters on the Type property. Nothing from the unfiltered call is passed straight through,
    ''' so callers can tell a failed listing from one with no databases of that type.
    ''' </summary>
    Public Function GetDatabases(ByVal Serialnumber As String, ByVal dbType As Integer) As List(Of ServerDatabase)
        Dim databases As List(Of ServerDatabase) = New List(Of ServerDatabase)
        Dim listed As List(Of ServerDatabase) = GetDatabases(Serialnumber)
        If listed Is Nothing Then Return Nothing
        For Each db As ServerDatabase In listed
            If db.Type = dbType Then databases.Add(db)
        Next
        Return databases
    End Function

    ' Get list of servers
    Public Function GetServers(ByVal XMLfile As String) As List(Of Server)
        Try
            Dim result As List(Of Server) = New List(Of Server)()
            ' A missing XML file is not an error and gives an empty list. A file that can't be
            ' read, or that lacks the url, port, name or serial columns, is reported and gives
            ' Nothing.
            If Not System.IO.File.Exists(XMLfile) Then Return result

            Dim xmlData As DataSet = New DataSet()
            xmlData.ReadXml(XMLfile)

            ' Only the first table that ReadXml builds is read, giving one Server per row. The
            ' port is passed as the raw cell value, not as text.
            For Each row As DataRow In xmlData.Tables(0).Rows
                Dim srv As Server = New Server(row("url").ToString(), row("port"), row("name").ToString, row("serial").ToString, _session)
                result.Add(srv)
            Next
            Return result
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetServers(XMLFile=" & XMLfile & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Asks p_NewEmptyRow to add a blank row owned by the given login. The parameterless overload
    ''' below passes the current user's login.
    ''' </summary>
    Public Sub NewEmptyRow(Owner As String)
        Dim params As SqlParameter() = New SqlParameter(0) {}
        params(0) = New SqlParameter
        params(0).DbType = DbType.String
        params(0).ParameterName = "@Owner"
        params(0).Value = Owner

        ExecuteSp("p_NewEmptyRow", params)
    End Sub

    Public Sub NewEmptyRow()
        NewEmptyRow(_session.Users.CurrentUser.UserLogin)
    End Sub

    Public Function GetOIOColumnMappings() As List(Of ColumnMapping)
        ' The first call loads the "OIO" set and keeps it. Later calls return that same list
        ' without a database round trip.
        If _OIOColumnMappings IsNot Nothing Then Return _OIOColumnMappings
        Dim result As List(Of ColumnMapping) = GetColumnMappings("OIO")
        _OIOColumnMappings = result
        Return result
    End Function

    ' Get column mappings
    Public Function GetColumnMappings(ByVal Name As String) As List(Of ColumnMapping)
        Dim params As SqlParameter() = New SqlParameter(0) {}
        params(0) = New SqlParameter
        params(0).DbType = DbType.String
        params(0).ParameterName = "@Name"
        params(0).Value = Name

        Dim result As List(Of ColumnMapping) = New List(Of ColumnMapping)
        ' The same procedure serves every mapping set, and @Name chooses the set. Each row maps
        ' oioPropertyName to SourceColumn and ItemColumnName to DestinationColumn.
        Dim dataSet As DataSet = ExecuteSp("p_GetOIOColumnMappings", params)

        If dataSet IsNot Nothing Then
            For Each Row As DataRow In dataSet.Tables(0).Rows
                Dim mapping As ColumnMapping = New ColumnMapping
                mapping.SourceColumn = Row("oioPropertyName").ToString
                mapping.DestinationColumn = Row("ItemColumnName").ToString
                result.Add(mapping)
            Next
        End If

        ' Loading the "OIO" set by name also refreshes the cache that GetOIOColumnMappings
        ' returns.
        If Name = "OIO" Then _OIOColumnMappings = result
        Return result
    End Function

    ''' <summary>
    ''' Loads one items row by its Guid. Any failure is reported and gives Nothing.
    ''' </summary>
    Public Function GetItemsRowById(ByVal ItemId As Guid) As DataSet
        Try
            Dim params As SqlParameter() = New SqlParameter(0) {}
            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@iD"
            params(0).Value = ItemId
            Dim dataSet As DataSet = ExecuteSp("p_GetItemsRowById", params)
            Return dataSet
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetItemsRowById(id=" & ItemId.ToString & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    Public Sub ForceReloadMenuTreeItem()
        ' The debug message is written before the event is raised, so it is logged even if a
        ' handler throws.
        DebugMessage("EVENT - onForceReloadMenuTreeItem", "")
        RaiseEvent onForceReloadMenuTreeItem()
    End Sub

    Public Property SaveEnabled() As Boolean
        Get
            Return _SaveEnabled
        End Get
        Set(ByVal value As Boolean)
            _SaveEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Deletes every mapping stored under the name in the database. The list held in
    ''' _OIOColumnMappings is not touched here.
    ''' </summary>
    Public Sub ClearMappings(ByVal Name As String)
        Dim params As SqlParameter() = New SqlParameter(0) {}
        params(0) = New SqlParameter
        params(0).DbType = DbType.String
        params(0).ParameterName = "@Name"
        params(0).Value = Name
        ExecuteSp("p_ClearColumnMappings", params)
    End Sub

    Public Function GetTables() As DataSet
        ' Passing Nothing typed as SqlParameter() sends no parameters and binds the call to the
        ' SqlParameter-array signature of ExecuteSp.
        Return ExecuteSp("p_GetTables", CType(Nothing, SqlClient.SqlParameter()))
    End Function

    ''' <summary>
    ''' The parameters of a stored procedure (p_GetProcParameters), kept per name until the cache
    ''' is cleared.
    ''' </summary>
    Public Function GetProcParameters(ByVal SpName As String) As List(Of ProcParameter)
        ' Looks the list up in a keyed collection with the procedure name as key, so each
        ' procedure is queried only once. The Contains check comes first because adding an
        ' existing key raises an error.
        If _ProcParameters.Contains(SpName) Then Return CType(_ProcParameters(SpName), List(Of ProcParameter))
        Dim params As SqlParameter() = New SqlParameter(0) {}
        params(0) = New SqlParameter
        params(0).DbType = DbType.String
        params(0).ParameterName = "@SpName"
        params(0).Value = SpName
        Dim result As New List(Of ProcParameter)
        For Each r As DataRow In ExecuteSp("p_GetProcParameters", params).Tables(0).Rows
            ' Each row becomes a ProcParameter built from its PARAMETER_NAME and DATA_TYPE
            ' columns, in the order the procedure returns them.
            result.Add(New ProcParameter(r("PARAMETER_NAME").ToString, r("DATA_TYPE").ToString))
        Next
        _ProcParameters.Add(result, SpName)
        Return result
    End Function

    ''' <summary>
    ''' Returns the column definitions of the named table as p_GetColumnDef reports them.
    ''' </summary>
    Public Function GetColumnDefinitions(ByVal Tablename As String) As DataSet
        Dim params As SqlParameter() = New SqlParameter(0) {}
        params(0) = New SqlParameter
        params(0).DbType = DbType.String
        params(0).ParameterName = "@TableName"
        params(0).Value = Tablename

        Return ExecuteSp("p_GetColumnDef", params)
    End Function

    ''' <summary>
    ''' Drops the link between two documents, given by integer id, through p_RemoveRelation.
    ''' CreateItemRelation below takes the same two parameters to add the link.
    ''' </summary>
    Public Sub RemoveItemRelation(ByVal DocIdA As Integer, ByVal DocidB As Integer)
        Dim params As SqlParameter() = New SqlParameter(1) {}
        params(0) = New SqlParameter
        params(0).DbType = DbType.Int32
        params(0).ParameterName = "@DocA"
        params(0).Value = DocIdA
        params(1) = New SqlParameter
        params(1).DbType = DbType.Int32
        params(1).ParameterName = "@DocB"
        params(1).Value = DocidB
        ExecuteSp("p_RemoveRelation", params)
    End Sub

    Public Sub CreateItemRelation(ByVal DocIdA As Integer, ByVal DocIdB As Integer)
        Dim params As SqlParameter() = New SqlParameter(1) {}
        params(0) = New SqlParameter
        params(0).DbType = DbType.Int32
        params(0).ParameterName = "@DocA"
        params(0).Value = DocIdA
        params(1) = New SqlParameter
        params(1).DbType = DbType.Int32
        params(1).ParameterName = "@DocB"
        params(1).Value = DocIdB
        ExecuteSp("p_CreateRelation", params)
    End Sub

    ''' <summary>
    ''' Lists the documents linked to DocId. Any error is swallowed, and the method returns whatever
    ''' had been gathered up to that point.
    ''' </summary>
    Public Function GetItemRelations(ByVal DocId As Integer) As List(Of Integer)
        Dim result As List(Of Integer) = New List(Of Integer)
        Try
            Dim params As SqlParameter() = New SqlParameter(0) {}
            params(0) = New SqlParameter
            params(0).DbType = DbType.Int32
            params(0).ParameterName = "@DocId"
            params(0).Value = DocId

            Dim dataSet As DataSet = ExecuteSp("p_GetRelations", params)
            If dataSet IsNot Nothing Then
                For Each Row As DataRow In dataSet.Tables(0).Rows
                    result.Add(Row("docId"))
                Next
            End If

            ' When links exist, DocId itself is appended so the list holds the whole group. For
            ' example, document 5 linked to 7 and 9 gives 7, 9, 5, while a document with no links
            ' gives an empty list rather than just itself.
            If result.Count > 0 Then result.Add(DocId)
        Catch ex As Exception
        End Try
        Return result
    End Function


    ' Save column mapping
    Public Sub SaveColumnMapping(ByVal Name As String, ByVal Mapping As ColumnMapping)
        ' Stores one mapping under the set name, with SourceColumn as @FromCol and
        ' DestinationColumn as @ToCol, the same pairing GetColumnMappings reads back.
        Dim params As SqlParameter() = New SqlParameter(2) {}
        params(0) = New SqlParameter
        params(0).DbType = DbType.String
        params(0).ParameterName = "@Name"
        params(0).Value = Name
        params(1) = New SqlParameter
        params(1).DbType = DbType.String
        params(1).ParameterName = "@FromCol"
        params(1).Value = Mapping.SourceColumn
        params(2) = New SqlParameter
        params(2).DbType = DbType.String
        params(2).ParameterName = "@ToCol"
        params(2).Value = Mapping.DestinationColumn
        ExecuteSp("p_AddColumnMapping", params)
    End Sub

    ' Print a file.
    Public Sub PrintFile(ByVal Filename As String)
        ' Does nothing for a missing file. Otherwise the shell's print verb hands the file to the
        ' program the system associates with its type.
        If Not File.Exists(Filename) Then Exit Sub
        Dim psi As ProcessStartInfo = New ProcessStartInfo
        psi.Verb = "print"
        psi.FileName = Filename
        Process.Start(psi)
    End Sub


    ' Filter items
    Public Sub ApplyFilterToList(ByVal Filter As String)
        ' Only raises the event; the handlers do the filtering.
        RaiseEvent onApplyFilterToList(Filter)
    End Sub

    ' Reload tree menu
    Public Sub ReloadTreeMenuRowCounts()
        RaiseEvent onReloadTreeMenuRowCounts()
    End Sub

    ''' <summary>
    ''' The local cache is cleared before the event is raised, so handlers that reload data read
    ''' fresh values.
    ''' </summary>
    Public Sub ClearAllCache()
        ClearCache()
        RaiseEvent onClearAllCache()
    End Sub

    ' Wipe directory and its contents
    Public Function WipeDirectory(ByVal directoryname As String) As Integer
        ' A missing directory returns the default value 0. Only files directly inside the
        ' directory are wiped; subfolders and the directory itself remain. Each file that throws
        ' adds one to the returned count instead of stopping the loop.
        If Not Directory.Exists(directoryname) Then Exit Function
        Dim totalErrors As Integer = 0
        ' Enumerate 
        For Each filename As String In Directory.GetFiles(directoryname)
            Try
                WipeFile(filename)
            Catch ex As Exception
                totalErrors = totalErrors + 1
            End Try
        Next
        Return totalErrors
    End Function

    ''' <summary>
    ''' WipeDirectory does not raise onDirectoryWiped itself; callers pass its error count here to
    ''' notify listeners.
    ''' </summary>
    Public Sub FireOnDirectoryWiped(ByVal ErrorCount As Integer)
        RaiseEvent onDirectoryWiped(ErrorCount)
    End Sub

    Public Sub WipeFile(ByVal fileName As String)
        RaiseEvent onFileWiped("Wiping: " & fileName)
        If Not File.Exists(fileName) Then Exit Sub

        ' Clearing the attributes lets a read-only file be opened for writing.
        File.SetAttributes(fileName, FileAttributes.Normal)
        Dim RNG As Random = New Random
        Dim int, totalBytes, AmountDone As Integer
        Dim loops As Byte()()
        Dim fs As FileStream = File.Open(fileName, FileMode.Open, FileAccess.Write)

        totalBytes = fs.Length
        AmountDone = 0
        ' The first progress report uses 1 as the amount done, before any bytes are written.
        RaiseEvent onWipeProgress(totalBytes, 1)

        ' Four 100-byte patterns are written over each block in turn: random bytes, all zeros, a
        ' second set of random bytes, and all 255.
        ReDim loops(3)

        ReDim loops(0)(99)
        ReDim loops(1)(99)
        ReDim loops(2)(99)
        ReDim loops(3)(99)

        RNG.NextBytes(loops(0))
        RNG.NextBytes(loops(2))

        int = 0
        Do While int <= 99
            loops(1)(int) = 0
            loops(3)(int) = 255
            int += 1
        Loop

        ' Full 100-byte blocks are written while more than 100 bytes remain past the block start.
        ' For a 250-byte file, blocks start at 0 and 100, and the loop ends with AmountDone at
        ' 200.
        Do While AmountDone < totalBytes - 100
            For int = 0 To loops.Length - 1
                fs.Seek(AmountDone, SeekOrigin.Begin)
                fs.Write(loops(int), 0, 100)
                fs.Flush()
                RaiseEvent onWipeProgress(totalBytes, AmountDone)
            Next
            AmountDone = AmountDone + 100
        Loop

        For int = 0 To loops.Length - 1
            fs.Seek(AmountDone, SeekOrigin.Begin)
            ' The tail receives the remaining bytes of each pattern: 50 bytes at offset 200 in the
            ' 250-byte case. A file of 100 bytes or fewer is covered entirely here, because the
            ' main loop never runs.
            fs.Write(loops(int), 0, totalBytes - AmountDone)
            fs.Flush()
        Next int

        ' Clean up
        fs.Close()
        ' Reopening with Truncate empties the file, leaving it at zero length before it is
        ' deleted.
        fs = File.Open(fileName, FileMode.Truncate, FileAccess.Write)
        fs.Flush()
        fs.Close()
        File.Delete(fileName)
    End Sub

    ' Parse date string to System.DateTime object
    Function ParseDate(ByVal dateString As String, ByVal DateFormat As String) As Date
        Try
            ' Dots, dashes, slashes and spaces are removed first, so "31.12.24" and "311224" parse
            ' alike.
            dateString = dateString.Replace(".", "")
            dateString = dateString.Replace("-", "")
            dateString = dateString.Replace("/", "")
            dateString = dateString.Replace(" ", "")
            dateString = dateString.Trim()

            Dim day As Integer = 0, month As Integer = 0, year As Integer = 0

            ' Only "DMY" and "YMD" in any letter case are handled, each with 4, 6 or 8 digits.
            ' Four digits take the current year, and six digits add 2000 to the two-digit year, so
            ' "31.12.24" in DMY gives day 31, month 12, year 2024.
            Select Case DateFormat.ToUpper()
                Case "DMY"
                    Select Case dateString.Length
                        Case 4
                            year = Now.Year
                            day = dateString.Substring(0, 2)
                            month = dateString.Substring(2, 2)
                        Case 6
                            day = dateString.Substring(0, 2)
                            month = dateString.Substring(2, 2)
                            year = CInt(dateString.Substring(4, 2)) + 2000
                        Case 8
                            day = dateString.Substring(0, 2)
                            month = dateString.Substring(2, 2)
                            year = dateString.Substring(4, 4)
                    End Select

                Case "YMD"
                    Select Case dateString.Length
                        Case 4
                            year = Now.Year
                            month = dateString.Substring(0, 2)
                            day = dateString.Substring(2, 2)
                        Case 6
                            year = CInt(dateString.Substring(0, 2)) + 2000
                            month = dateString.Substring(2, 2)
                            day = dateString.Substring(4, 2)
                        Case 8
                            year = dateString.Substring(0, 4)
                            month = dateString.Substring(4, 2)
                            day = dateString.Substring(6, 2)
                    End Select
            End Select

            ' Any other format or length leaves day, month and year at zero, so this constructor
            ' throws. That error, or one from a non-numeric part, is rethrown wrapped with the
            ' format and the cleaned string.
            Return New Date(year, month, day)
        Catch ex As Exception
            Throw New Exception("Invoices.Parsedate(Format=" & DateFormat & ", DateString=" & dateString & "):", ex)
        End Try
    End Function

    ' Check documents for dublicates. Returns a number of dublicates found
    Public Function DublicateCheck(ByVal DocumentId As Guid) As Integer
        ' Runs the check without Force, so the DUBLICATES_AUTOCHECK setting decides whether it
        ' runs.
        Return DublicateCheck(DocumentId, False)
    End Function


    ' Check documents for dublicates. Returns a number of dublicates found
    Public Function DublicateCheck(ByVal DocumentId As Guid, ByVal Force As Boolean) As Integer
        ' Unless forced, a DUBLICATES_AUTOCHECK value of "0" skips the check and reports no
        ' duplicates.
        If Not Force Then
            If _session.Configuration.GetKeyValue("DUBLICATES_AUTOCHECK") = "0" Then Return 0
        End If

        Try
            Dim param As List(Of QueryParameter) = New List(Of QueryParameter)()
            param.Add(New QueryParameter("@Id", DbType.Guid, DocumentId))
            Dim data As DataResult

            ' A DUBLICATES_CHECK_ON_FIELDS value of "0" selects the first procedure. Any other
            ' value selects the V2 procedure.
            If _session.Configuration.GetKeyValue("DUBLICATES_CHECK_ON_FIELDS") = "0" Then
                data = New DataResult("p_InvoiceDublicateCheck", param, QueryDestination.Local, _session)
            Else
                data = New DataResult("p_InvoiceDublicateCheckV2", param, QueryDestination.Local, _session)
            End If

            If data IsNot Nothing And data.HasData Then
                ' The count comes from the Antal column of the first row, and onDublicatesDetected
                ' fires only when it is above zero. Failures are reported and count as zero.
                Dim result As Integer = data.FirstRow("Antal")
                If result > 0 Then RaiseEvent onDublicatesDetected(result)
                Return result
            Else
                Return 0
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.DublicateCheck():" & ex.Message, ex)
            Return 0
        End Try
    End Function

    Public Function GetAllSplitInvoices() As DataSet
        Return ExecuteSp("p_GetAllSplitInvoices", CType(Nothing, SqlClient.SqlParameter()))
    End Function

    ' Update payment date for an item
    Public Function UpdateItemDaymentDate(ByVal ItemID As Guid, ByVal PaymentDate As Date) As Boolean
        Try
            Dim params As SqlParameter() = New SqlParameter(1) {}
            params(0) = New SqlParameter With {.DbType = DbType.Guid, .ParameterName = "@Id", .Value = ItemID}
            params(1) = New SqlParameter With {.DbType = DbType.DateTime, .ParameterName = "@PaymentDate", .Value = PaymentDate}
            ' The call goes through _session.Invoices rather than this instance. True only means
            ' no exception was thrown.
            _session.Invoices.ExecuteSp("p_UpdateItemPaymentDate", params)
            Return True
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.UpdateItemDaymentDate(ProcName=UpdateItemDaymentDate):" & ex.Message, ex)
            Return False
        End Try
    End Function


    Public Function IsDocumentLocked() As Boolean
        Dim lck As ItemLock
        Try
            ' Uses the shared session's Invoices and its current row, not _session.
            lck = SharedSession.Session.Invoices.LockedByWho(SharedSession.Session.Invoices.CurrentRowId)
            ' A document counts as locked only when a non-blank holder is named and that holder is
            ' not the current user. Any exception answers False.
            If lck.LockedBy IsNot Nothing AndAlso Not lck.IsMe AndAlso Not String.IsNullOrEmpty(lck.LockedBy.Trim) Then
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function


End Class
