Imports Syveza.InvoiceHelper
Imports System.Data.SqlClient

Namespace Entities
''' <summary>
''' One column of a list profile, filled by ListProfile.LoadColumns; its mappings to other columns
''' are loaded lazily from the database on first use.
''' </summary>
Public Class ListColumn
    ''' <summary>
    ''' Copied verbatim from the Formatting column of the load query; nothing in this class
    ''' interprets it.
    ''' </summary>
    Public Property Formatting As String = ""
    Private _Id As Guid = Guid.Empty
    Private _ColumnName As String = String.Empty
    Private _DefaultValue As String = String.Empty
    Private _ValidateSQL As String = String.Empty
    Private _LookupListSQL As String = String.Empty
    Private _LookupListReturnColumnName As String = String.Empty
    Private _LookupListSearchColumns As String = String.Empty
    Private _Readonly As Boolean = False
    Private _DisplayIndex As Integer = 0
    Private _Visible As Boolean = False
    ''' <summary>
    ''' Stays Nothing until Mappings is first read, which is what triggers LoadMappings.
    ''' </summary>
    Private _Mappings As List(Of ListColumnMapping)
    ''' <summary>
    ''' Integer is only the default before LoadColumns assigns the stored DataType.
    ''' </summary>
    Private _ColumnType As ListColumnDataType = ListColumnDataType.Integer
    Private _Caption As String = String.Empty
    Private _Mandatory As Boolean = False
    ''' <summary>
    ''' Back reference to the owning profile, set by LoadColumns; LoadMappings hands it to each
    ''' mapping so they can resolve column Ids.
    ''' </summary>
    Private _Listprofile As ListProfile = Nothing
    Private _session As Session
    Private _selectiveAccounting As Boolean = False
    Sub New(ByRef ses As Session)
        _session = ses
    End Sub
    Public Property ListProfile() As ListProfile
        Get
            Return _Listprofile
        End Get
        Set(ByVal value As ListProfile)
            _Listprofile = value
        End Set

    End Property
    Property Mandatory() As Boolean
        Get
            Return _Mandatory
        End Get
        Set(ByVal value As Boolean)
            _Mandatory = value
        End Set
    End Property
    ''' <summary>
    ''' Derived purely from Readonly: a read-only column gets LightSteelBlue, every other column
    ''' White, which is how the highlighting described on Readonly is shown.
    ''' </summary>
    ReadOnly Property BackColor() As Drawing.Color
        Get
            If _Readonly = True Then
                Return Drawing.Color.LightSteelBlue
            Else
                Return Drawing.Color.White
            End If
        End Get
    End Property
    ''' <summary>
    ''' friendly name of colum
    ''' </summary>
    Property Caption() As String
        Get
            Return _Caption
        End Get
        Set(ByVal value As String)
            _Caption = value
        End Set
    End Property
    ReadOnly Property Mappings() As ObjectModel.ReadOnlyCollection(Of ListColumnMapping)
        Get
            ' Loads once per instance; later reads reuse the cached list, so database changes or a
            ' changed Id after the first read are not picked up. Id and ListProfile must therefore
            ' be set before the first read.
            If _Mappings Is Nothing Then
                LoadMappings()
            End If
            ' AsReadOnly stops callers adding or removing mappings, but the mapping objects
            ' themselves remain changeable.
            Return _Mappings.AsReadOnly
        End Get
    End Property
    Property Visible() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            _Visible = value
        End Set
    End Property
    Property DisplayIndex() As Integer
        Get
            Return _DisplayIndex
        End Get
        Set(ByVal value As Integer)
            _DisplayIndex = value
        End Set
    End Property
    ''' <summary>
    ''' when true, the column will be somewhat highlighted
    ''' </summary>
    Property [Readonly]() As Boolean
        Get
            Return _Readonly
        End Get
        Set(ByVal value As Boolean)
            _Readonly = value
        End Set
    End Property
    ''' <summary>
    ''' comma separated list of columns to search for - note: only the first column in sql will be returned.
    ''' </summary>
    Property LookupListSearchColumns() As String
        Get
            Return _LookupListSearchColumns
        End Get
        Set(ByVal value As String)
            _LookupListSearchColumns = value
        End Set
    End Property
    Property LookupListReturnColumnName() As String
        Get
            Return _LookupListReturnColumnName
        End Get
        Set(ByVal value As String)
            _LookupListReturnColumnName = value
        End Set
    End Property

    Property LookupListSQL() As String
        Get
            Return _LookupListSQL
        End Get
        Set(ByVal value As String)
            _LookupListSQL = value
        End Set
    End Property
    ''' <summary>
    ''' Sql to validate
    ''' </summary>
    Property ValidateSQL() As String
        Get
            Return _ValidateSQL
        End Get
        Set(ByVal value As String)
            _ValidateSQL = value
        End Set
    End Property


    ''' <summary>
    ''' can be sql, number, or variable
    ''' </summary>
    Property DefaultValue() As String
        Get
            Return _DefaultValue
        End Get
        Set(ByVal value As String)
            _DefaultValue = value
        End Set
    End Property
    Property ColumnName() As String
        Get
            Return _ColumnName
        End Get
        Set(ByVal value As String)
            _ColumnName = value
        End Set
    End Property
    Property Id() As Guid
        Get
            Return _Id
        End Get
        Set(ByVal value As Guid)
            _Id = value
        End Set
    End Property
    Property ColumnDataType() As ListColumnDataType
        Get
            Return _ColumnType
        End Get
        Set(ByVal value As ListColumnDataType)
            _ColumnType = value
        End Set
    End Property
    ''' <summary>
    ''' Selective Accounting, changed from old selective posting
    ''' </summary>
    Property SelectiveAccounting() As Boolean
        Get
            Return _selectiveAccounting
        End Get
        Set(ByVal value As Boolean)
            _selectiveAccounting = value
        End Set
    End Property
    Private Sub LoadMappings()
        ' The list is created before the query, so if ExecuteSp returns Nothing an empty list is
        ' cached and no reload is attempted later.
        _Mappings = New List(Of ListColumnMapping)
        Dim sp(0) As SqlParameter
        sp(0) = New SqlParameter
        sp(0).DbType = DbType.Guid
        sp(0).ParameterName = "@ListColumnId"
        sp(0).Value = _Id
        ' Only the first table of the returned DataSet is read; each row becomes one mapping.
        Dim d As DataSet = _session.Invoices.ExecuteSp("p_ListColumnMappings_get", sp)
        If Not d Is Nothing Then
            For Each row As DataRow In d.Tables(0).Rows
                Dim lstColm As New ListColumnMapping()
                ' Guid and Boolean fields are assigned straight from the row object and rely on
                ' implicit conversion, so a DBNull there throws InvalidCastException; the string
                ' fields use ToString, which turns DBNull into an empty string.
                lstColm.DestinationColumnId = row("DestinationColumn")
                lstColm.ExecuteSubEvents = row("ExecuteSubEvents")
                lstColm.GetValueReturnColumnName = row("GetValueColumn").ToString
                lstColm.GetValueSQL = row("GetValueSQL").ToString
                lstColm.Id = row("Id")
                lstColm.SourceColumnId = row("SourceColumn")
                ' Mappings get whatever profile this column holds at load time; if ListProfile was
                ' still Nothing, SourceColumn and DestinationColumn on these mappings will throw.
                lstColm.ListProfile = _Listprofile
                _Mappings.Add(lstColm)
            Next
        End If
    End Sub



End Class
''' <summary>
''' Links a source column to a destination column by Id; the columns themselves are looked up
''' through the owning profile each time they are read.
''' </summary>
Public Class ListColumnMapping
    Private _Id As Guid = Guid.Empty
    Private _SourceColumnId As Guid = Guid.Empty
    Private _DestinationColumnId As Guid = Guid.Empty
    Private _GetValueSQL As String = String.Empty
    Private _GetValueReturnColumnName As String = String.Empty
    Private _ExecuteSubEvents As Boolean = False
    Private _ListProfile As ListProfile = Nothing
    ''' <summary>
    ''' Unlike the other entities it takes no session; all state arrives through property setters,
    ''' as LoadMappings does.
    ''' </summary>
    Sub New()

    End Sub
    ReadOnly Property SourceColumn As ListColumn
        Get
            ' Resolves via ListProfile.GetColumn(Guid), which may trigger the profile's column
            ' load; it returns Nothing when no column has that Id and throws if ListProfile is
            ' Nothing.
            Return _ListProfile.GetColumn(_SourceColumnId)
        End Get
    End Property
    ReadOnly Property DestinationColumn As ListColumn
        Get
            ' Same lookup as SourceColumn, using the destination Id.
            Return _ListProfile.GetColumn(_DestinationColumnId)
        End Get
    End Property
    Property ListProfile() As ListProfile
        Get
            Return _ListProfile
        End Get
        Set(ByVal value As ListProfile)
            _ListProfile = value
        End Set
    End Property
    Property DestinationColumnId() As Guid
        Get
            Return _DestinationColumnId
        End Get
        Set(ByVal value As Guid)
            _DestinationColumnId = value
        End Set
    End Property
    Property SourceColumnId() As Guid
        Get
            Return _SourceColumnId
        End Get
        Set(ByVal value As Guid)
            _SourceColumnId = value
        End Set
    End Property
    Property ExecuteSubEvents() As Boolean
        Get
            Return _ExecuteSubEvents
        End Get
        Set(ByVal value As Boolean)
            _ExecuteSubEvents = value
        End Set
    End Property
    Property GetValueReturnColumnName() As String
        Get
            Return _GetValueReturnColumnName
        End Get
        Set(ByVal value As String)
            _GetValueReturnColumnName = value
        End Set
    End Property

    Property GetValueSQL() As String
        Get
            Return _GetValueSQL
        End Get
        Set(ByVal value As String)
            _GetValueSQL = value
        End Set
    End Property
    Property Id() As Guid
        Get
            Return _Id
        End Get
        Set(ByVal value As Guid)
            _Id = value
        End Set
    End Property

End Class

''' <summary>
''' A list definition: header fields saved through Save, and a set of ListColumn objects loaded
''' lazily by Id on first use through ListColumns or GetColumn.
''' </summary>
Public Class ListProfile
    Private _Id As Guid = Guid.Empty
    Private _Name As String = String.Empty
    Private _UpSertProc As String = String.Empty
    Private _DeleteProc As String = String.Empty
    Private _validateproc As String = String.Empty
    ''' <summary>
    ''' Nothing until the first ListColumns or GetColumn call loads it; after that the same list is
    ''' reused for the life of the instance.
    ''' </summary>
    Private _ListColumns As List(Of ListColumn)
    Private _SelectSQL As String = String.Empty
    Private _session As Session
    Property Id() As Guid
        Get
            Return _Id
        End Get
        Set(ByVal value As Guid)
            _Id = value
        End Set
    End Property
    ReadOnly Property ListColumns() As ObjectModel.ReadOnlyCollection(Of ListColumn)
        Get
            ' Set Id before the first read, because LoadColumns queries with the current Id and
            ' the result is cached from then on.
            If _ListColumns Is Nothing Then
                LoadColumns()
            End If
            Return _ListColumns.AsReadOnly
        End Get
    End Property


    ''' <summary>
    ''' Sql that returns the columns of the listprofile
    ''' </summary>
    Property SelectSQL() As String
        Get
            Return _SelectSQL
        End Get
        Set(ByVal value As String)
            _SelectSQL = value
        End Set
    End Property

    Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Property UpSertProc() As String
        Get
            Return _UpSertProc
        End Get
        Set(ByVal value As String)
            _UpSertProc = value
        End Set
    End Property

    Property DeleteProc() As String
        Get
            Return _DeleteProc
        End Get
        Set(ByVal value As String)
            _DeleteProc = value
        End Set
    End Property
    ''' <summary>
    ''' proc to validate
    ''' </summary>
    Property ValidateProc() As String
        Get
            Return _validateproc
        End Get
        Set(ByVal value As String)
            _validateproc = value
        End Set
    End Property
    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Private Sub LoadColumns()
        ' As with mappings, a Nothing result from ExecuteSp leaves an empty list cached with no
        ' retry.
        _ListColumns = New List(Of ListColumn)
        Dim sp(0) As SqlParameter
        sp(0) = New SqlParameter
        sp(0).DbType = DbType.Guid
        sp(0).ParameterName = "@ListProfileId"
        sp(0).Value = _Id
        ' Rows are added in the order the query returns them; ListColumns, GetColumn and
        ' AsDataTable all keep that order rather than sorting by DisplayIndex.
        Dim d As DataSet = _session.Invoices.ExecuteSp("p_ListColumns_get", sp)
        If Not d Is Nothing Then
            For Each row As DataRow In d.Tables(0).Rows
                Dim lstColm As New ListColumn(_session)
                lstColm.ColumnName = row("Columnname").ToString
                lstColm.DefaultValue = row("DefaultValue").ToString
                ' Integer and Boolean values such as DisplayIndex, Readonly, Visible and mandatory
                ' are assigned without DBNull checks, so a null in those columns throws during the
                ' load.
                lstColm.DisplayIndex = row("DisplayIndex")
                lstColm.Id = row("Id")
                lstColm.LookupListReturnColumnName = row("LookupListReturnColumnName").ToString
                lstColm.LookupListSearchColumns = row("LookupListSearchColumns").ToString
                lstColm.LookupListSQL = row("LookupListSQL").ToString
                lstColm.Readonly = row("Readonly")
                lstColm.ValidateSQL = row("ValidateSQL").ToString
                lstColm.Visible = row("Visible")
                ' CType does no range check: a stored number matching no ListColumnDataType member
                ' still loads, and AsDataTable then treats it as a String column.
                lstColm.ColumnDataType = CType(row("DataType"), ListColumnDataType)
                lstColm.Caption = row("caption").ToString
                lstColm.Mandatory = row("mandatory")
                ' The back reference is set here so the column's later LoadMappings can pass this
                ' profile on to its mappings.
                lstColm.ListProfile = Me
                lstColm.Formatting = row("Formatting").ToString
                ' Selective is the only column with a DBNull check; a null there becomes False
                ' instead of throwing.
                If IsDBNull(row("Selective")) = True Then
                    lstColm.SelectiveAccounting = False
                Else
                    lstColm.SelectiveAccounting = row("Selective")
                End If
                _ListColumns.Add(lstColm)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes just the five header values Id, Name, UpsertProc, DeleteProc and ValidateProc;
    ''' SelectSQL and the columns are not sent, and the procedure's result is discarded.
    ''' </summary>
    Sub Save()
        Dim sp(4) As SqlParameter
        sp(0) = New SqlParameter
        sp(0).DbType = DbType.Guid
        sp(0).ParameterName = "@Id"
        sp(0).Value = _Id
        sp(1) = New SqlParameter
        sp(1).DbType = DbType.String
        sp(1).ParameterName = "@Name"
        sp(1).Value = _Name
        sp(2) = New SqlParameter
        sp(2).DbType = DbType.String
        sp(2).ParameterName = "@UpsertProc"
        sp(2).Value = _UpSertProc
        sp(3) = New SqlParameter
        sp(3).DbType = DbType.String
        sp(3).ParameterName = "@DeleteProc"
        sp(3).Value = _DeleteProc
        sp(4) = New SqlParameter
        sp(4).DbType = DbType.String
        sp(4).ParameterName = "@ValidateProc"
        sp(4).Value = _validateproc

        _session.Invoices.ExecuteSp("p_ListProfile_Save", sp)
    End Sub

    ''' <summary>
    ''' returns the structure of the listprofile as datatable
    ''' </summary>
    Function AsDataTable() As DataTable
        ' Builds an empty table whose columns mirror ListColumns, typed from each column's data
        ' type and captioned with its Caption; the table stays attached to this new DataSet.
        Dim d As New DataSet
        Dim dt As DataTable = d.Tables.Add
        For Each col As ListColumn In Me.ListColumns
            ' Every Case assigns a type and Case Else falls back to String, so each column gets a
            ' type even for unnamed enum values.
            Dim dataTypeOfColumn As Type
            Select Case col.ColumnDataType
                Case ListColumnDataType.Boolean
                    dataTypeOfColumn = GetType(Boolean)
                Case ListColumnDataType.DATE
                    dataTypeOfColumn = GetType(Date)
                Case ListColumnDataType.Decimal
                    dataTypeOfColumn = GetType(Decimal)
                Case ListColumnDataType.GUID
                    dataTypeOfColumn = GetType(Guid)
                Case ListColumnDataType.Integer
                    dataTypeOfColumn = GetType(Int32)
                Case ListColumnDataType.Long
                    dataTypeOfColumn = GetType(Int64)
                Case ListColumnDataType.String
                    dataTypeOfColumn = GetType(String)
                Case Else
                    dataTypeOfColumn = GetType(String)
            End Select
            ' Names are lowercased, so a column stored as "Amount" appears as "amount"; two
            ' profile columns whose names differ only in case end up with the same name, and Add
            ' throws DuplicateNameException.
            Dim dc As DataColumn = dt.Columns.Add(col.ColumnName.ToLower, dataTypeOfColumn)
            dc.Caption = col.Caption
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Matches names after lowercasing and trimming both sides, so " Amount " finds the column
    ''' "amount"; the first match wins, Nothing means no match, and a Name of Nothing throws.
    ''' </summary>
    Function GetColumn(ByVal Name As String) As ListColumn
        If _ListColumns Is Nothing Then
            LoadColumns()
        End If
        ' Reads the field directly, after the load above has made sure it is filled.
        For Each col As ListColumn In _ListColumns
            If col.ColumnName.ToLower.Trim.Equals(Name.ToLower.Trim) Then
                Return col
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first column whose Id equals the given Guid, or Nothing; this is the lookup
    ''' ListColumnMapping uses for its source and destination columns.
    ''' </summary>
    Function GetColumn(ByVal Id As Guid) As ListColumn
        If _ListColumns Is Nothing Then
            LoadColumns()
        End If
        For Each col As ListColumn In _ListColumns
            If col.Id.Equals(Id) = True Then
                Return col
            End If
        Next
        Return Nothing
    End Function
End Class

End Namespace
