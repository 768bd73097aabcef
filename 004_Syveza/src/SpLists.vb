' Keeps a lazily loaded in-memory list of SpList definitions and writes changes through stored
' procedures run by the session's Invoices object. Add, Save and Delete each call LoadItems first
' when the list is Nothing, so the first of them fills the cache from p_SpLists_Get and later
' calls update the cache next to each database call. ClearCache drops the list so that the next
' such call reloads it. LoadData, DeleteRow and SaveDataRow work on the data rows of one list
' directly against the database and never touch the cache. Errors from the stored procedure calls
' are caught and passed to the session's exception reporter, so callers get neither an exception
' nor a success flag.
Imports Syveza.Invoices.Helper
Imports System.Data.SqlClient
Imports Syveza.Entities
Public Class SpLists

    ''' <summary>
    ''' Cached list definitions. Nothing means not loaded yet or cleared, and an empty list means
    ''' loaded with no rows. Contains and Remove use SpList's equality, which is reference equality
    ''' unless SpList overrides Equals.
    ''' </summary>
    Dim _Items As List(Of SpList)
    ''' <summary>
    ''' Supplies database access through Invoices.ExecuteSp and error reporting through
    ''' Exceptions.Report. LoadItems also hands it to each SpList it builds.
    ''' </summary>
    Dim _session As Session

#Region "Public functions & subs"
    ''' <summary>
    ''' Only stores the session. No query runs until the first Add, Save or Delete.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Loads the cache if needed and skips an item that is already cached, so adding the same
    ''' instance twice saves it once. Use Save to write changes to an item that is already in the
    ''' list.
    ''' </summary>
    Public Sub Add(ByVal Item As SpList)
        If _Items Is Nothing Then LoadItems()
        ' The item is put in the cache before Save runs, so Save's own Contains check finds it.
        ' The item stays cached even if Save's database call fails, because Save catches that
        ' error.
        If Not _Items.Contains(Item) Then
            _Items.Add(Item)
            Save(Item)
        End If
    End Sub

    ''' <summary>
    ''' Removes the item from the cache when present, then deletes it in the database by Id whether
    ''' or not it was cached. If the procedure fails, the item has already left the cache, and cache
    ''' and database differ until ClearCache forces a reload.
    ''' </summary>
    Public Sub Delete(ByVal Item As SpList)
        Try
            If _Items Is Nothing Then LoadItems()
            If _Items.Contains(Item) Then _Items.Remove(Item)

            ' An upper bound of 0 gives a one-element array holding only the Id.
            Dim params(0) As SqlParameter
            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = Item.Id

            _session.Invoices.ExecuteSp("p_SpLists_Delete", params)
        Catch ex As Exception
            _session.Exceptions.Report("SpLists.Delete():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends Id, ParentId, CreatedById, Name and Description to p_SpLists_Save. New items from Add
    ''' and already cached items both go through this one procedure.
    ''' </summary>
    Public Sub Save(ByVal Item As SpList)
        Try
            If _Items Is Nothing Then LoadItems()
            ' An empty Id marks an item that has never been stored. The new Guid is written onto
            ' the item itself, so the caller sees the Id the row was saved under. For example, a
            ' new SpList with Guid.Empty gets a fresh Guid here and keeps it on every later Save.
            If Item.Id = Guid.Empty Then Item.Id = Guid.NewGuid()

            ' An upper bound of 4 gives five parameters, indices 0 to 4, one per saved property.
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = Item.Id

            params(1) = New SqlParameter
            params(1).DbType = DbType.Guid
            params(1).ParameterName = "@ParentId"
            params(1).Value = Item.ParentId

            params(2) = New SqlParameter
            params(2).DbType = DbType.Guid
            params(2).ParameterName = "@CreatedById"
            params(2).Value = Item.CreatedById

            params(3) = New SqlParameter
            params(3).DbType = DbType.String
            params(3).ParameterName = "@Name"
            params(3).Value = Item.Name

            params(4) = New SqlParameter
            params(4).DbType = DbType.String
            params(4).ParameterName = "@Description"
            params(4).Value = Item.Description

            ' Created is not sent. Only the five parameters above reach the procedure.
            _session.Invoices.ExecuteSp("p_SpLists_Save", params)
            ' The item is cached only after ExecuteSp returns without throwing. A failed save of
            ' an item passed straight to Save therefore leaves it out of the cache, though it
            ' keeps its newly assigned Id.
            If Not _Items.Contains(Item) Then _Items.Add(Item)
        Catch ex As Exception
            _session.Exceptions.Report("SpLists.Save():" & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Cache"
    ''' <summary>
    ''' Clears the list and sets it to Nothing so that the next Add, Save or Delete reloads from the
    ''' database. Calling it while the list is already Nothing does nothing.
    ''' </summary>
    Public Sub ClearCache()
        If _Items IsNot Nothing Then
            _Items.Clear()
            _Items = Nothing
        End If
    End Sub

#End Region

#Region "Private functions & subs"

    ''' <summary>
    ''' Rebuilds the cache from p_SpLists_Get. The empty list is created before the query, so a
    ''' failed or empty query still leaves a non-Nothing list. The class then does not reload it
    ''' again until ClearCache is called.
    ''' </summary>
    Private Sub LoadItems()

        Try
            ClearCache()
            _Items = New List(Of SpList)
            ' The typed Nothing gives the argument the SqlParameter array type, so the procedure
            ' runs with no parameters.
            Dim ds = _session.Invoices.ExecuteSp("p_SpLists_Get", CType(Nothing, SqlClient.SqlParameter()))
            ' A missing result leaves the cache as the empty list created above.
            If ds Is Nothing Then Exit Sub
            ' Only the first table of the result is read. Each row becomes one SpList that shares
            ' this session.
            For Each r As DataRow In ds.Tables(0).Rows
                Dim Item = New SpList(_session)
                ' CDate throws on a DBNull Created value. The catch then reports it and keeps the
                ' rows already added, so the cache holds only the rows before the failing one.
                Item.Created = CDate(r.Item("Created"))
                ' Id, ParentId and CreatedById are assigned from Object through late-bound
                ' conversion. A DBNull in any of them throws and stops the load at that row, as
                ' described for Created. Description is not read from the result.
                Item.Id = r.Item("Id")
                ' ToString turns a DBNull name into an empty string, so a missing name does not
                ' stop the load.
                Item.Name = r.Item("name").ToString
                Item.ParentId = r.Item("ParentId")
                Item.CreatedById = r.Item("CreatedById")
                _Items.Add(Item)
            Next
        Catch ex As Exception
            _session.Exceptions.Report("SpLists.LoadItems():" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Specific items data functions"
    ''' <summary>
    ''' Returns the dataset from p_SpList_GetRows for the list's Id, or Nothing when the call
    ''' throws. Nothing is cached, so each call runs the query again.
    ''' </summary>
    Public Function LoadData(ByVal item As SpList) As DataSet

        Try
            Dim params(0) As SqlParameter
            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@ListId"
            params(0).Value = item.Id

            ' The returned rows are the shape SaveDataRow expects, with the id, listid and typed
            ' value columns it reads.
            Return _session.Invoices.ExecuteSp("p_SpList_GetRows", params)
        Catch ex As Exception
            _session.Exceptions.Report("SpList.Loaddata(" & item.Name & "):" & ex.Message, ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Deletes a single data row by its own Id, not by list Id. No local state changes because rows
    ''' are not cached.
    ''' </summary>
    Public Sub DeleteRow(ByVal Id As Guid)
        Try
            Dim params(0) As SqlParameter
            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = Id

            _session.Invoices.ExecuteSp("p_SpList_DeleteRow", params)
        Catch ex As Exception
            _session.Exceptions.Report("SpLists.DeleteRow():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps one DataRow with fixed column names to 82 parameters for p_SpList_SaveRow: id, listid,
    ''' txt1 to txt20, memo1 to memo10, int1 to int10, bit1 to bit20, double1 to double10 and date1
    ''' to date10. A row missing any of these columns makes the lookup throw. The error is then
    ''' reported and nothing is saved.
    ''' </summary>
    Public Sub SaveDataRow(ByVal Row As DataRow)

        Try
            ' An upper bound of 81 gives 82 slots: 2 keys plus 20 + 10 + 10 + 20 + 10 + 10 value
            ' columns.
            Dim params(81) As SqlParameter

            ' The DBNull test comes first because converting DBNull to Guid would throw. A missing
            ' or empty id gets a fresh Guid written back into the row before the call. A second
            ' save of the same row then sends the same id, even if the first call failed.
            If Row("id").Equals(DBNull.Value) Then
                Row("id") = Guid.NewGuid
            ElseIf CType(Row("id"), Guid) = Guid.Empty Then
                Row("id") = Guid.NewGuid
            End If

            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            ' Each Value is taken from the row as it is, so a DBNull cell is passed on as a
            ' database NULL.
            params(0).Value = Row("id")

            params(1) = New SqlParameter
            params(1).DbType = DbType.Guid
            params(1).ParameterName = "@ListId"
            ' The row's listid ties it to its list. The same value is sent as @ListId to
            ' p_SpList_GetRows when LoadData reads the rows back.
            params(1).Value = Row("listid")

            params(2) = New SqlParameter
            params(2).DbType = DbType.String
            params(2).ParameterName = "@txt1"
            ' The txt columns are sent as strings. Their values are not trimmed or checked for
            ' length here.
            params(2).Value = Row("txt1")

            params(3) = New SqlParameter
            params(3).DbType = DbType.String
            params(3).ParameterName = "@txt2"
            params(3).Value = Row("txt2")

            params(4) = New SqlParameter
            params(4).DbType = DbType.String
            params(4).ParameterName = "@txt3"
            params(4).Value = Row("txt3")

            params(5) = New SqlParameter
            params(5).DbType = DbType.String
            params(5).ParameterName = "@txt4"
            params(5).Value = Row("txt4")

            params(6) = New SqlParameter
            params(6).DbType = DbType.String
            params(6).ParameterName = "@txt5"
            params(6).Value = Row("txt5")

            params(7) = New SqlParameter
            params(7).DbType = DbType.String
            params(7).ParameterName = "@txt6"
            params(7).Value = Row("txt6")

            params(8) = New SqlParameter
            params(8).DbType = DbType.String
            params(8).ParameterName = "@txt7"
            params(8).Value = Row("txt7")

            params(9) = New SqlParameter
            params(9).DbType = DbType.String
            params(9).ParameterName = "@txt8"
            params(9).Value = Row("txt8")

            params(10) = New SqlParameter
            params(10).DbType = DbType.String
            params(10).ParameterName = "@txt9"
            params(10).Value = Row("txt9")

            params(11) = New SqlParameter
            params(11).DbType = DbType.String
            params(11).ParameterName = "@txt10"
            params(11).Value = Row("txt10")

            params(12) = New SqlParameter
            params(12).DbType = DbType.String
            params(12).ParameterName = "@txt11"
            params(12).Value = Row("txt11")

            params(13) = New SqlParameter
            params(13).DbType = DbType.String
            params(13).ParameterName = "@txt12"
            params(13).Value = Row("txt12")

            params(14) = New SqlParameter
            params(14).DbType = DbType.String
            params(14).ParameterName = "@txt13"
            params(14).Value = Row("txt13")

            params(15) = New SqlParameter
            params(15).DbType = DbType.String
            params(15).ParameterName = "@txt14"
            params(15).Value = Row("txt14")

            params(16) = New SqlParameter
            params(16).DbType = DbType.String
            params(16).ParameterName = "@txt15"
            params(16).Value = Row("txt15")

            params(17) = New SqlParameter
            params(17).DbType = DbType.String
            params(17).ParameterName = "@txt16"
            params(17).Value = Row("txt16")

            params(18) = New SqlParameter
            params(18).DbType = DbType.String
            params(18).ParameterName = "@txt17"
            params(18).Value = Row("txt17")

            params(19) = New SqlParameter
            params(19).DbType = DbType.String
            params(19).ParameterName = "@txt18"
            params(19).Value = Row("txt18")

            params(20) = New SqlParameter
            params(20).DbType = DbType.String
            params(20).ParameterName = "@txt19"
            params(20).Value = Row("txt19")

            params(21) = New SqlParameter
            params(21).DbType = DbType.String
            params(21).ParameterName = "@txt20"
            params(21).Value = Row("txt20")


            ' The memo columns use the same string type as the txt columns and differ only by
            ' name.
            params(22) = New SqlParameter
            params(22).DbType = DbType.String
            params(22).ParameterName = "@memo1"
            params(22).Value = Row("memo1")

            params(23) = New SqlParameter
            params(23).DbType = DbType.String
            params(23).ParameterName = "@memo2"
            params(23).Value = Row("memo2")

            params(24) = New SqlParameter
            params(24).DbType = DbType.String
            params(24).ParameterName = "@memo3"
            params(24).Value = Row("memo3")

            params(25) = New SqlParameter
            params(25).DbType = DbType.String
            params(25).ParameterName = "@memo4"
            params(25).Value = Row("memo4")

            params(26) = New SqlParameter
            params(26).DbType = DbType.String
            params(26).ParameterName = "@memo5"
            params(26).Value = Row("memo5")

            params(27) = New SqlParameter
            params(27).DbType = DbType.String
            params(27).ParameterName = "@memo6"
            params(27).Value = Row("memo6")

            params(28) = New SqlParameter
            params(28).DbType = DbType.String
            params(28).ParameterName = "@memo7"
            params(28).Value = Row("memo7")

            params(29) = New SqlParameter
            params(29).DbType = DbType.String
            params(29).ParameterName = "@memo8"
            params(29).Value = Row("memo8")

            params(30) = New SqlParameter
            params(30).DbType = DbType.String
            params(30).ParameterName = "@memo9"
            params(30).Value = Row("memo9")

            params(31) = New SqlParameter
            params(31).DbType = DbType.String
            params(31).ParameterName = "@memo10"
            params(31).Value = Row("memo10")


            params(32) = New SqlParameter
            ' The int columns are sent as 32-bit integers, so a cell value must be convertible to
            ' Int32 when the command runs.
            params(32).DbType = DbType.Int32
            params(32).ParameterName = "@int1"
            params(32).Value = Row("int1")

            params(33) = New SqlParameter
            params(33).DbType = DbType.Int32
            params(33).ParameterName = "@int2"
            params(33).Value = Row("int2")

            params(34) = New SqlParameter
            params(34).DbType = DbType.Int32
            params(34).ParameterName = "@int3"
            params(34).Value = Row("int3")

            params(35) = New SqlParameter
            params(35).DbType = DbType.Int32
            params(35).ParameterName = "@int4"
            params(35).Value = Row("int4")

            params(36) = New SqlParameter
            params(36).DbType = DbType.Int32
            params(36).ParameterName = "@int5"
            params(36).Value = Row("int5")

            params(37) = New SqlParameter
            params(37).DbType = DbType.Int32
            params(37).ParameterName = "@int6"
            params(37).Value = Row("int6")

            params(38) = New SqlParameter
            params(38).DbType = DbType.Int32
            params(38).ParameterName = "@int7"
            params(38).Value = Row("int7")

            params(39) = New SqlParameter
            params(39).DbType = DbType.Int32
            params(39).ParameterName = "@int8"
            params(39).Value = Row("int8")

            params(40) = New SqlParameter
            params(40).DbType = DbType.Int32
            params(40).ParameterName = "@int9"
            params(40).Value = Row("int9")

            params(41) = New SqlParameter
            params(41).DbType = DbType.Int32
            params(41).ParameterName = "@int10"
            params(41).Value = Row("int10")


            params(42) = New SqlParameter
            ' The bit columns are sent as Boolean values.
            params(42).DbType = DbType.Boolean
            params(42).ParameterName = "@bit1"
            params(42).Value = Row("bit1")

            params(43) = New SqlParameter
            params(43).DbType = DbType.Boolean
            params(43).ParameterName = "@bit2"
            params(43).Value = Row("bit2")

            params(44) = New SqlParameter
            params(44).DbType = DbType.Boolean
            params(44).ParameterName = "@bit3"
            params(44).Value = Row("bit3")

            params(45) = New SqlParameter
            params(45).DbType = DbType.Boolean
            params(45).ParameterName = "@bit4"
            params(45).Value = Row("bit4")

            params(46) = New SqlParameter
            params(46).DbType = DbType.Boolean
            params(46).ParameterName = "@bit5"
            params(46).Value = Row("bit5")

            params(47) = New SqlParameter
            params(47).DbType = DbType.Boolean
            params(47).ParameterName = "@bit6"
            params(47).Value = Row("bit6")

            params(48) = New SqlParameter
            params(48).DbType = DbType.Boolean
            params(48).ParameterName = "@bit7"
            params(48).Value = Row("bit7")

            params(49) = New SqlParameter
            params(49).DbType = DbType.Boolean
            params(49).ParameterName = "@bit8"
            params(49).Value = Row("bit8")

            params(50) = New SqlParameter
            params(50).DbType = DbType.Boolean
            params(50).ParameterName = "@bit9"
            params(50).Value = Row("bit9")

            params(51) = New SqlParameter
            params(51).DbType = DbType.Boolean
            params(51).ParameterName = "@bit10"
            params(51).Value = Row("bit10")

            params(52) = New SqlParameter
            params(52).DbType = DbType.Boolean
            params(52).ParameterName = "@bit11"
            params(52).Value = Row("bit11")

            params(53) = New SqlParameter
            params(53).DbType = DbType.Boolean
            params(53).ParameterName = "@bit12"
            params(53).Value = Row("bit12")

            params(54) = New SqlParameter
            params(54).DbType = DbType.Boolean
            params(54).ParameterName = "@bit13"
            params(54).Value = Row("bit13")

            params(55) = New SqlParameter
            params(55).DbType = DbType.Boolean
            params(55).ParameterName = "@bit14"
            params(55).Value = Row("bit14")

            params(56) = New SqlParameter
            params(56).DbType = DbType.Boolean
            params(56).ParameterName = "@bit15"
            params(56).Value = Row("bit15")

            params(57) = New SqlParameter
            params(57).DbType = DbType.Boolean
            params(57).ParameterName = "@bit16"
            params(57).Value = Row("bit16")

            params(58) = New SqlParameter
            params(58).DbType = DbType.Boolean
            params(58).ParameterName = "@bit17"
            params(58).Value = Row("bit17")

            params(59) = New SqlParameter
            params(59).DbType = DbType.Boolean
            params(59).ParameterName = "@bit18"
            params(59).Value = Row("bit18")

            params(60) = New SqlParameter
            params(60).DbType = DbType.Boolean
            params(60).ParameterName = "@bit19"
            params(60).Value = Row("bit19")

            params(61) = New SqlParameter
            params(61).DbType = DbType.Boolean
            params(61).ParameterName = "@bit20"
            params(61).Value = Row("bit20")

            params(62) = New SqlParameter
            ' The double columns are sent as double-precision floating point.
            params(62).DbType = DbType.Double
            params(62).ParameterName = "@double1"
            params(62).Value = Row("double1")

            params(63) = New SqlParameter
            params(63).DbType = DbType.Double
            params(63).ParameterName = "@double2"
            params(63).Value = Row("double2")

            params(64) = New SqlParameter
            params(64).DbType = DbType.Double
            params(64).ParameterName = "@double3"
            params(64).Value = Row("double3")

            params(65) = New SqlParameter
            params(65).DbType = DbType.Double
            params(65).ParameterName = "@double4"
            params(65).Value = Row("double4")

            params(66) = New SqlParameter
            params(66).DbType = DbType.Double
            params(66).ParameterName = "@double5"
            params(66).Value = Row("double5")

            params(67) = New SqlParameter
            params(67).DbType = DbType.Double
            params(67).ParameterName = "@double6"
            params(67).Value = Row("double6")

            params(68) = New SqlParameter
            params(68).DbType = DbType.Double
            params(68).ParameterName = "@double7"
            params(68).Value = Row("double7")

            params(69) = New SqlParameter
            params(69).DbType = DbType.Double
            params(69).ParameterName = "@double8"
            params(69).Value = Row("double8")

            params(70) = New SqlParameter
            params(70).DbType = DbType.Double
            params(70).ParameterName = "@double9"
            params(70).Value = Row("double9")

            params(71) = New SqlParameter
            params(71).DbType = DbType.Double
            params(71).ParameterName = "@double10"
            params(71).Value = Row("double10")

            params(72) = New SqlParameter
            ' The date columns are sent as DateTime values.
            params(72).DbType = DbType.DateTime
            params(72).ParameterName = "@date1"
            params(72).Value = Row("date1")

            params(73) = New SqlParameter
            params(73).DbType = DbType.DateTime
            params(73).ParameterName = "@date2"
            params(73).Value = Row("date2")

            params(74) = New SqlParameter
            params(74).DbType = DbType.DateTime
            params(74).ParameterName = "@date3"
            params(74).Value = Row("date3")

            params(75) = New SqlParameter
            params(75).DbType = DbType.DateTime
            params(75).ParameterName = "@date4"
            params(75).Value = Row("date4")

            params(76) = New SqlParameter
            params(76).DbType = DbType.DateTime
            params(76).ParameterName = "@date5"
            params(76).Value = Row("date5")

            params(77) = New SqlParameter
            params(77).DbType = DbType.DateTime
            params(77).ParameterName = "@date6"
            params(77).Value = Row("date6")

            params(78) = New SqlParameter
            params(78).DbType = DbType.DateTime
            params(78).ParameterName = "@date7"
            params(78).Value = Row("date7")

            params(79) = New SqlParameter
            params(79).DbType = DbType.DateTime
            params(79).ParameterName = "@date8"
            params(79).Value = Row("date8")

            params(80) = New SqlParameter
            params(80).DbType = DbType.DateTime
            params(80).ParameterName = "@date9"
            params(80).Value = Row("date9")

            params(81) = New SqlParameter
            params(81).DbType = DbType.DateTime
            params(81).ParameterName = "@date10"
            params(81).Value = Row("date10")

            ' The call's result is not inspected. Success is assumed unless ExecuteSp throws.
            _session.Invoices.ExecuteSp("p_SpList_SaveRow", params)

        Catch ex As Exception
            ' The report names only the method. It does not include the row id.
            _session.Exceptions.Report("SpLists.SaveDataRow():" & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
