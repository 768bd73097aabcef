' Wraps a LoggingClass and passes each log call on only when doLog is True. doLog reads a
' configuration key on first use and, when that key enables logging, points the logger at a file
' under the user's application-data folder. The file is named after the current database's serial
' number. SendLogFile renames that file with a timestamp suffix, hands it to
' Invoices.TransferErrorFiles and deletes it. Until logging has been enabled _logFile is empty, so
' SendLogFile stops at its existence check.
Imports Syveza.BatchFlow4.Logging

Public Class Logger
    Private _session As Session
    Private _logger As New LoggingClass("Syveza.BatchFlow4")
    Private _doLog As Boolean = False
    Private _doLogSet As Boolean = False
    Private _logFile As String = ""

    Private Function MoveLogFile(ByVal fileName As String) As String

        ' The file keeps its name and directory and gets a UTC file-time tick count appended. For
        ' example, S1.log becomes S1_<ticks>.log in the same folder.
        Dim logFileName As String = IO.Path.GetFileNameWithoutExtension(fileName) & "_" & CStr(DateTime.Now.ToFileTimeUtc) & ".log"
        Dim logDirectory As String = IO.Path.GetDirectoryName(fileName)
        logFileName = IO.Path.Combine(logDirectory, logFileName)
        ' SendLogFile calls this only when the log file exists.
        IO.File.Move(fileName, logFileName)
        Return logFileName

    End Function
    Public Sub SendLogFile()
        Dim files(0) As String
        If Not IO.File.Exists(_logFile) Then Return
        Dim logFile As String = MoveLogFile(_logFile)

        ' The transfer receives the renamed path in a one-element array. The file is deleted only
        ' after TransferErrorFiles returns. If TransferErrorFiles throws, the renamed file stays
        ' on disk under its new name.
        If IO.File.Exists(logFile) Then
            files(0) = logFile
            _session.Invoices.TransferErrorFiles(files)
            IO.File.Delete(logFile)
        End If
    End Sub
    Public ReadOnly Property LogFile() As String
        Get
            Return _logFile
        End Get
    End Property
    Public ReadOnly Property doLog() As Boolean
        Get
            If _doLogSet Then
                Return _doLog
            Else
                ' Only the exact string "1" enables logging. Once _doLog is True nothing here sets
                ' it back. While the key is read, a failing read reports through this logger and
                ' must not read the key again.
                _doLogSet = True
                If _session.Configuration.GetKeyValue("ClientLogging_Nlog") = "1" Then
                    _doLog = True
                    setLogFile()
                End If
                ' When the key is not "1", this sets _doLogSet back to False, so each later log
                ' call reads the configuration again. Only an enabled result is kept.
                _doLogSet = _doLog
                Return _doLog
            End If
        End Get
    End Property

    ''' <summary>
    ''' No configuration is read here. That is deferred to the first log call, through doLog.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
        _doLogSet = False
        _doLog = False

    End Sub
    ''' <summary>
    ''' Runs only from doLog when logging is first enabled, so Invoices.CurrentDatabase must be
    ''' available at that moment.
    ''' </summary>
    Private Sub setLogFile()
        Dim logPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        logPath = IO.Path.Combine(logPath, "Syveza.BatchFlow4.Log")
        Dim logFleName As String = _session.Invoices.CurrentDatabase.Serialnumber & ".log"
        _logFile = IO.Path.Combine(logPath, logFleName)
        _logger.SetFileLoggingTarget(_logFile)
    End Sub
    ''' <summary>
    ''' The name is passed on whether or not logging is enabled.
    ''' </summary>
    Public Sub SetName(ByVal logName As String)
        _logger.setName(logName)
    End Sub
    Public Sub Trace(ByVal message As String, ByVal componentName As String, ByVal methodName As String, ByVal curDate As DateTime)
        If doLog Then
            _logger.Trace(message, componentName, methodName, curDate)
        End If
    End Sub
    Public Sub Debug(ByVal message As String, ByVal componentName As String, ByVal methodName As String, ByVal curDate As DateTime)
        If doLog Then
            _logger.Debug(message, componentName, methodName, curDate)
        End If
    End Sub
    Public Sub Info(ByVal message As String, ByVal componentName As String, ByVal methodName As String, ByVal curDate As DateTime)
        If doLog Then
            _logger.Info(message, componentName, methodName, curDate)
        End If
    End Sub
    ''' <summary>
    ''' Unlike Trace, Debug and Info, the Warn, Errors and Fatal calls pass no date to the logger.
    ''' </summary>
    Public Sub Warn(ByVal message As String, ByVal componentName As String, ByVal methodName As String)
        If doLog Then
            _logger.Warn(message, componentName, methodName)
        End If
    End Sub
    Public Sub Errors(ByVal message As String, ByVal componentName As String, ByVal methodName As String)
        If doLog Then
            _logger.[Error](message, componentName, methodName)
        End If
    End Sub
    Public Sub Fatal(ByVal message As String, ByVal componentName As String, ByVal methodName As String, ByVal ex As Exception)
        If doLog Then
            _logger.Fatal(message, componentName, methodName, ex)
        End If
    End Sub
End Class
