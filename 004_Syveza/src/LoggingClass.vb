Namespace BatchFlow4.Logging
    ''' <summary>
    ''' The client log behind Logger, written through NLog. Each line carries the level, the
    ''' component and method that wrote it, and the message; Fatal adds the exception.
    ''' </summary>
    Public Class LoggingClass
        ''' <summary>
        ''' Becomes the logger name on every event and appears as ${logger} in the file layout.
        ''' </summary>
        Private _name As String
        Private _log As NLog.Logger

        Public Sub New(ByVal name As String)
            setName(name)
        End Sub

        ''' <summary>
        ''' Swaps the underlying NLog logger, so every later write carries the new name.
        ''' </summary>
        Public Sub setName(ByVal name As String)
            _name = name
            _log = NLog.LogManager.GetLogger(name)
        End Sub

        ''' <summary>
        ''' From now on every level is written to this file.
        ''' </summary>
        Public Sub SetFileLoggingTarget(ByVal path As String)
            ' This replaces NLog's configuration for the whole process, not just for this
            ' instance. Every logger then writes every level to this one file. An exception's text
            ' is appended after a bar only when the event carries one.
            Dim config As New NLog.Config.LoggingConfiguration()
            config.AddRuleForAllLevels(New NLog.Targets.FileTarget("file") With {
                .FileName = path,
                .Layout = "${date:format=yyyy-MM-dd HH\:mm\:ss.fff}|${level:uppercase=true}|${logger}|${message}${onexception:|${exception:format=tostring}}"})
            NLog.LogManager.Configuration = config
        End Sub

        ''' <summary>
        ''' Trace, Debug and Info stamp the line with the caller's time. Warn, Error and Fatal use
        ''' Now.
        ''' </summary>
        Public Sub Trace(message As String, componentName As String, methodName As String, curDate As DateTime)
            Write(NLog.LogLevel.Trace, message, componentName, methodName, curDate, Nothing)
        End Sub
        Public Sub Debug(message As String, componentName As String, methodName As String, curDate As DateTime)
            Write(NLog.LogLevel.Debug, message, componentName, methodName, curDate, Nothing)
        End Sub
        Public Sub Info(message As String, componentName As String, methodName As String, curDate As DateTime)
            Write(NLog.LogLevel.Info, message, componentName, methodName, curDate, Nothing)
        End Sub
        Public Sub Warn(message As String, componentName As String, methodName As String)
            Write(NLog.LogLevel.Warn, message, componentName, methodName, Now, Nothing)
        End Sub
        Public Sub [Error](message As String, componentName As String, methodName As String)
            Write(NLog.LogLevel.Error, message, componentName, methodName, Now, Nothing)
        End Sub
        Public Sub Fatal(message As String, componentName As String, methodName As String, ex As Exception)
            Write(NLog.LogLevel.Fatal, message, componentName, methodName, Now, ex)
        End Sub

        Private Sub Write(level As NLog.LogLevel, message As String, componentName As String, methodName As String, curDate As DateTime, ex As Exception)
            ' For component "Import", method "Run" and message "started", the text becomes
            ' "Import.Run: started".
            Dim e As New NLog.LogEventInfo(level, _name, componentName & "." & methodName & ": " & message)
            ' Overrides NLog's own time, so ${date} in the layout prints curDate.
            e.TimeStamp = curDate
            ' Only Fatal passes an exception; the other levels pass Nothing.
            e.Exception = ex
            _log.Log(e)
        End Sub
    End Class
End Namespace
