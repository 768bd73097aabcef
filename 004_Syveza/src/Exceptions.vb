''' <summary>
''' Gives the session one place to handle failures. Report logs an error as fatal through the shared
''' session's logging and then raises onError so subscribers can react. SendErrorReportToJalnera
''' packs an exception, together with user, version and machine details, into an XML file and hands
''' that file to the invoices layer for transfer. The error-report path reads the session passed to
''' the constructor, so that session must already have a current database, user and configuration.
''' </summary>
Public Class Exceptions
    Private _SuppressErrors As Boolean = False
    Private _session As Session

    ''' <summary>
    ''' Raised synchronously after the log entry is written, so handlers run on the thread that
    ''' called Report.
    ''' </summary>
    Public Event onError(ByVal Message As String, ByVal ex As Exception)

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Sub Report(ByVal Message As String, ByVal ex As Exception)
        SharedSession.Session.Logging.Fatal(Message, _
                                            "Exceptions", _
                                            "Report", _
                                            ex)

        RaiseEvent onError(Message, ex)
    End Sub

    Public Property SuppressErrors As Boolean
        Get
            Return _SuppressErrors
        End Get
        Set(value As Boolean)
            _SuppressErrors = value
        End Set
    End Property

    ''' <summary>
    ''' Sends exception report into Jalnera Systems centralized error logging system
    ''' </summary>
    Public Function SendErrorReportToJalnera(ByVal [Exception] As System.Exception, _
                                            ByVal ErrorFolder As String, _
                                            ByVal Message As String) As Boolean
        ' Any failure ends in Catch and the method returns False without reporting, so callers
        ' learn only that the send did not happen. A missing current user or a non-numeric
        ' database version are such failures.
        Try
            ' A single-table, single-row data set; its typed columns let WriteXml describe each
            ' field.
            Dim DS As New DataSet("ErrorReport")
            Dim RP As DataTable = DS.Tables.Add("Report")
            RP.Columns.Add("Serial", GetType(String))
            RP.Columns.Add("Date", GetType(DateTime))
            RP.Columns.Add("Login", GetType(String))
            RP.Columns.Add("Exception", GetType(String))
            RP.Columns.Add("InnerException", GetType(String))
            RP.Columns.Add("StackTrace", GetType(String))
            RP.Columns.Add("Source", GetType(String))
            RP.Columns.Add("ClientVersion", GetType(Integer))
            RP.Columns.Add("DbVersion", GetType(Integer))
            RP.Columns.Add("OS", GetType(String))
            RP.Columns.Add("RAM_AVAIL", GetType(Long))
            RP.Columns.Add("RAM_TOTAL", GetType(Long))
            RP.Columns.Add("Message", GetType(String))

            Dim R As DataRow = RP.Rows.Add()
            R("Serial") = _session.Invoices.CurrentDatabase.Serialnumber
            R("Date") = Now
            R("Login") = _session.Users.CurrentUser.UserLogin
            R("Exception") = [Exception].Message
            ' Only the first inner exception's message is kept; without one the column stays
            ' DBNull.
            If Not [Exception].InnerException Is Nothing Then
                R("InnerException") = [Exception].InnerException.Message
            End If
            R("stackTrace") = [Exception].StackTrace
            R("Source") = [Exception].Source
            R("ClientVersion") = _session.Configuration.ClientVersion
            ' CInt throws when the stored value isn't numeric, which sends control to the Catch.
            R("DbVersion") = CInt(_session.Configuration.GetKeyValue("Databaseversion"))
            R("OS") = My.Computer.Info.OSFullName
            R("RAM_AVAIL") = My.Computer.Info.AvailablePhysicalMemory
            R("RAM_TOTAL") = My.Computer.Info.TotalPhysicalMemory
            R("Message") = Message

            If Not System.IO.Directory.Exists(ErrorFolder) Then
                System.IO.Directory.CreateDirectory(ErrorFolder)
            End If

            ' A new GUID per report gives each file its own name, so one report does not overwrite
            ' another in the folder.
            Dim FilePath As String = ErrorFolder & "\" & Guid.NewGuid.ToString & ".xml"
            ' WriteSchema embeds the column types, so a reader gets Date, Integer and Long values
            ' back rather than plain text.
            DS.WriteXml(FilePath, XmlWriteMode.WriteSchema)

            Dim Files(0) As String
            Files(0) = FilePath

            ' The transfer takes an array of paths, so the single file is wrapped in a one-element
            ' array.
            _session.Invoices.TransferErrorFiles(Files)
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function
End Class
