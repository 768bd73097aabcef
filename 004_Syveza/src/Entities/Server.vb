' Describes a remote server and the databases it hosts. A Server is either built from values the
' caller gives or looked up by serial number. The lookup goes through the session's API client
' when the session has an API URL, and through the stored procedure p_getDatabase otherwise.
' ConnectString then turns the address into a tcp endpoint. ServerDatabase carries per-database
' details, maps a type string to DatabaseType, saves icon changes with p_SetDbIcon, and can be
' written to or read back from a small Serial/Name dataset. ColumnMapping pairs a source column
' name with a destination column name.
Imports Syveza.SharedSession
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing

Namespace Entities
    ''' <summary>
    ''' Server object
    ''' </summary>
    Public Class Server
        Private _ServerURL As String = String.Empty
        Private _ServerPort As Integer = 0
        Private _Displayname As String = String.Empty
        Private _Serial As String = String.Empty
        ''' <summary>
        ''' Starts empty and is never filled by this class; callers add the ServerDatabase entries
        ''' to it.
        ''' </summary>
        Public Databases As New List(Of ServerDatabase)
        Private _CustomerName As String = String.Empty
        Private _session As Session

        Public Property CustomerName As String
            Get
                Return _CustomerName
            End Get
            Set(value As String)
                _CustomerName = value
            End Set
        End Property

        ''' <summary>
        ''' Stores the given values unchanged. CustomerName stays empty until it is set through its
        ''' property.
        ''' </summary>
        Sub New(URL As String, Port As Integer, strDisplayName As String, Serial As String, ByRef ses As Session)
            _ServerURL = URL
            _ServerPort = Port
            _Displayname = strDisplayName
            _Serial = Serial
            _session = ses
        End Sub

        ''' <summary>
        ''' Looks the server up by serial number. If nothing is found, the fields keep their empty
        ''' defaults. Any exception is reported through the session and swallowed, so callers always
        ''' get an object back and should check ServerURL before using it. A failure part way
        ''' through can leave some fields set and others at their defaults.
        ''' </summary>
        Sub New(SerialNumber As String, ByRef ses As Session)
            Try
                _session = ses
                ' A non-empty API URL selects the API path; an empty one falls back to the stored
                ' procedure.
                If _session.Databases.ApiUrl.Length > 0 Then
                    Dim srv = _session.ApiClient.GetDatabase(SerialNumber, _session.Databases.ApiUrl)

                    ' A Nothing result leaves every field except _session at its default.
                    If srv IsNot Nothing Then
                        _ServerURL = srv.ServerUrl
                        _ServerPort = srv.ServerPort
                        _Displayname = srv.DisplayName
                        _Serial = SerialNumber
                        _CustomerName = srv.CustomerName
                    End If
                Else
                    ' One string parameter that carries the serial to p_getDatabase.
                    Dim CP(0) As SqlClient.SqlParameter
                    CP(0) = New SqlParameter()
                    CP(0).DbType = DbType.String
                    CP(0).ParameterName = "@Serialnumber"
                    CP(0).Value = SerialNumber

                    Dim DB As New Database(_session)
                    Dim DS As DataSet

                    DS = DB.ExecuteSpServer("p_getDatabase", CP)
                    ' Only the first row of the first table is used; an empty result leaves the
                    ' defaults in place.
                    If DS.Tables.Count > 0 Then
                        If DS.Tables(0).Rows.Count > 0 Then
                            Dim DR As DataRow

                            DR = DS.Tables(0).Rows(0)

                            _ServerURL = DR("server").ToString
                            ' The port column is converted to Integer implicitly. A DBNull or
                            ' non-numeric value throws here, after _ServerURL has already been
                            ' set, and ends in the catch below.
                            _ServerPort = DR("port")
                            _Displayname = DR("displayname").ToString
                            _Serial = SerialNumber
                            _CustomerName = DR("Customername").ToString
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The serial is put into the message so the failed lookup can be identified; the
                ' exception is not rethrown.
                _session.Exceptions.Report("Server.New(" & SerialNumber & "):" & ex.Message, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Builds a DataSet with one table and one row. The four columns are added without a type
        ''' and so hold strings, which is why the port is written as text. CustomerName is not
        ''' included.
        ''' </summary>
        Public Function toDataset() As DataSet
            Dim DS As New DataSet

            DS.Tables.Add()
            DS.Tables(0).Columns.Add("url")
            DS.Tables(0).Columns.Add("port")
            DS.Tables(0).Columns.Add("serial")
            DS.Tables(0).Columns.Add("name")

            Dim DR As DataRow = DS.Tables(0).Rows.Add

            DR("url") = _ServerURL
            DR("port") = _ServerPort.ToString
            DR("serial") = _Serial
            DR("name") = _Displayname

            Return DS
        End Function

        Public ReadOnly Property ConnectString As String
            Get
                Return "tcp://" & _ServerURL.Trim & ":" & _ServerPort.ToString & "/SyvezaProxyObject"
            End Get
        End Property

        Public ReadOnly Property Displayname As String
            Get
                Return _Displayname
            End Get
        End Property

        ''' <summary>
        ''' Returns the display name, so the object shows as that text wherever it is turned into a
        ''' string.
        ''' </summary>
        Public Overloads Overrides Function ToString() As String
            Return _Displayname
        End Function

        Public Property SerialNumber() As String
            Get
                Return _Serial
            End Get
            Set(value As String)
                _Serial = value
            End Set
        End Property

        Public ReadOnly Property ServerURL() As String
            Get
                Return _ServerURL
            End Get
        End Property

        Public ReadOnly Property ServerPort() As Integer
            Get
                Return _ServerPort
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Database object
    ''' </summary>
    Public Class ServerDatabase
        Private _DatabaseSerialnumber As String = String.Empty
        Private _Displayname As String = String.Empty
        Private _Description As String = String.Empty
        Private _CustomerName As String = String.Empty
        Private _dbIcon As String = String.Empty
        Private _CustomerId As Guid = Guid.Empty
        ''' <summary>
        ''' Stays UNKNOWN unless Initialize recognises the type string. _StrDbType keeps the raw
        ''' text either way and starts as NotSet.
        ''' </summary>
        Private _DbType As DatabaseType = DatabaseType.UNKNOWN
        Private _StrDbType As String = "NotSet"
        Private _customerEAN As String = String.Empty
        Private _customerCvr As String = String.Empty
        Private _apiUrl As String = String.Empty
        Private _useApi As Boolean = False
        Private _session As Session
        Private _usesNovemberFirst As Boolean = False
        Private _MobileHostName As String = ""
        Sub New(Serialnumber As String, Displayname As String, DescriptionString As String, Custname As String, dbIcon As String, strType As String, customerEAN As String, customerCvr As String, apiUrl As String, useApi As Boolean, mobileHostName As String, ByRef ses As Session)
            Initialize(Serialnumber, Displayname, DescriptionString, Custname, dbIcon, strType, customerEAN, customerCvr, apiUrl, useApi, mobileHostName, ses)
        End Sub

        ''' <summary>
        ''' Shorter form: EAN, CVR, API URL and mobile host name are empty, and UseApi defaults to
        ''' True.
        ''' </summary>
        Sub New(Serialnumber As String, Displayname As String, DescriptionString As String, Custname As String, dbIcon As String, strType As String, ByRef ses As Session)
            Initialize(Serialnumber, Displayname, DescriptionString, Custname, dbIcon, strType, "", "", "", True, "", ses)
        End Sub

        ''' <summary>
        ''' Shared body of both session constructors. It copies every argument, including the raw
        ''' type string, and then derives the enum from that string.
        ''' </summary>
        Sub Initialize(Serialnumber As String, Displayname As String, DescriptionString As String, Custname As String, dbIcon As String, strType As String, customerEAN As String, customerCvr As String, apiUrl As String, useApi As Boolean, mobileHostName As String, ByRef ses As Session)
            _session = ses
            _DatabaseSerialnumber = Serialnumber
            _Description = DescriptionString
            _Displayname = Displayname
            _CustomerName = Custname
            _dbIcon = dbIcon
            _customerEAN = customerEAN
            _customerCvr = customerCvr
            _StrDbType = strType
            _apiUrl = apiUrl
            _useApi = useApi
            _MobileHostName = mobileHostName

            ' The match ignores case and surrounding spaces: " board " gives BOARD and "Invoice"
            ' gives INVOICES. Any other text leaves _DbType at UNKNOWN. A Nothing strType throws
            ' at ToUpper.
            Select Case strType.ToUpper.Trim
                Case "BOARD"
                    _DbType = DatabaseType.BOARD

                Case "INVOICE"
                    _DbType = DatabaseType.INVOICES
            End Select
        End Sub

        Public ReadOnly Property CustomerEAN As String
            Get
                Return _customerEAN
            End Get
        End Property

        Public ReadOnly Property CustomerCvr As String
            Get
                Return _customerCvr
            End Get
        End Property

        Public ReadOnly Property strDbType As String
            Get
                Return _StrDbType
            End Get
        End Property

        Public ReadOnly Property Type As DatabaseType
            Get
                Return _DbType
            End Get
        End Property

        Public Property CustomerId() As Guid
            Get
                Return _CustomerId
            End Get
            Set(ByVal Value As Guid)
                _CustomerId = Value
            End Set
        End Property

        Public Property Icon() As String
            Get
                Return _dbIcon
            End Get
            Set(ByVal Value As String)
                ' The field changes before the database call. If p_SetDbIcon fails, the object
                ' keeps the new icon while the stored one stays as it was; the failure is only
                ' reported.
                _dbIcon = Value

                Try
                    Dim DB As New Database(_session)
                    Dim CP(1) As SqlClient.SqlParameter

                    CP(0) = New SqlParameter()
                    CP(0).DbType = DbType.String
                    CP(0).ParameterName = "@Serialnumber"
                    CP(0).Value = _DatabaseSerialnumber

                    CP(1) = New SqlParameter()
                    CP(1).DbType = DbType.String
                    CP(1).ParameterName = "@ImageKey"
                    CP(1).Value = Value

                    ' The returned DataSet is ignored; the procedure is called only for what it
                    ' changes.
                    DB.ExecuteSpServer("p_SetDbIcon", CP)
                    DB = Nothing
                Catch ex As Exception
                    _session.Exceptions.Report("ServerDatabase.Icon(" & _DatabaseSerialnumber & "):" & ex.Message, ex)
                End Try
            End Set
        End Property

        Public ReadOnly Property UseApi As Boolean
            Get
                Return _useApi
            End Get
        End Property

        Public Property ApiUrl As String
            Get
                Return _apiUrl
            End Get
            Set(value As String)
                _apiUrl = value
            End Set
        End Property

        Public ReadOnly Property CustomerName() As String
            Get
                Return _CustomerName
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                ' Falls back to the display name when no description was given, so the result is
                ' empty only when both are empty.
                If _Description = "" Then
                    Return _Displayname
                Else
                    Return _Description
                End If
            End Get
        End Property

        ''' <summary>
        ''' Reads only the Serial and Name columns of the first row of the first table, the same
        ''' layout toDataset writes. Every other field keeps its default and no session is set. A
        ''' missing file throws instead of being reported.
        ''' </summary>
        Sub New(XMLfile As String)
            If Not System.IO.File.Exists(XMLfile) Then
                Throw New Exception("File '" & XMLfile & "' not found.")
            Else
                Dim DS As New DataSet
                Dim DR As DataRow

                DS.ReadXml(XMLfile)
                DR = DS.Tables(0).Rows(0)

                _DatabaseSerialnumber = DR("Serial").ToString
                _Displayname = DR("Name").ToString
            End If
        End Sub

        ''' <summary>
        ''' Dataset ServerDatabase with table Database and one row of Serial and Name. Once written
        ''' as XML, the file constructor can read it back.
        ''' </summary>
        Public Function toDataset() As DataSet
            Dim DS As New DataSet("ServerDatabase")

            DS.Tables.Add("Database")
            DS.Tables(0).Columns.Add("Serial")
            DS.Tables(0).Columns.Add("Name")

            Dim DR As DataRow = DS.Tables(0).Rows.Add

            DR("Serial") = _DatabaseSerialnumber
            DR("Name") = _Displayname

            Return DS
        End Function

        Public Overloads Overrides Function ToString() As String
            Return _Displayname
        End Function

        Public ReadOnly Property Serialnumber() As String
            Get
                Return _DatabaseSerialnumber
            End Get
        End Property

        Public ReadOnly Property Displayname() As String
            Get
                Return _Displayname
            End Get
        End Property

        Public ReadOnly Property MobileHostName() As String
            Get
                Return _MobileHostName
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Pairs a source column name with the destination column name it maps to; both start empty.
    ''' </summary>
    Public Class ColumnMapping
        Public SourceColumn As String = String.Empty
        Public DestinationColumn As String = String.Empty
    End Class

End Namespace
