Imports EnterpriseDT.Net.Ftp

Namespace Libraries
    ''' <summary>
    ''' Sends a local file to the document store that Documents.FTPEngine names: the FTP server
    ''' (FTPAddress), the network folder, or the API. Move deletes the local file afterwards.
    ''' </summary>
    Public Class FTPService
        ''' <summary>
        ''' Move is the only member, and the delete at the end of TransferFile runs when it is
        ''' passed.
        ''' </summary>
        Public Enum TransferMode
            Move
        End Enum

        ''' <summary>
        ''' Supplies the engine, the FTP connection mode, the configuration values and the API
        ''' client for each transfer.
        ''' </summary>
        Private _session As Session

        Public Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        ''' <summary>
        ''' The meaning of target depends on the engine. For FTP it is the remote path. For the
        ''' network folder it is a full path whose folder is created first. For the API only its
        ''' file name is sent.
        ''' </summary>
        Public Sub TransferFile(ByVal source As String, ByVal target As String, ByVal mode As TransferMode)
            Select Case _session.Documents.FTPEngine
                Case FTPEngineType.EnterpriseDT
                    Dim ftp As New FTPClient
                    ' Active selects active mode; every other setting gives passive mode.
                    If _session.Documents.FTPConnectionMode = FTPConnectionMethod.Active Then
                        ftp.ConnectMode = FTPConnectMode.ACTIVE
                    Else
                        ftp.ConnectMode = FTPConnectMode.PASV
                    End If
                    ftp.RemoteHost = _session.Configuration.GetKeyValue("FTPAddress")
                    ftp.Timeout = _session.Configuration.FtpTimeOut
                    ' Connect runs outside the Try, so a failed connection propagates without any
                    ' quit call.
                    ftp.Connect()
                    Try
                        ftp.Login(_session.Configuration.BaseFolderUsername, _session.Configuration.BaseFolderPassword)
                        ftp.TransferType = FTPTransferType.BINARY
                        ftp.Put(source, target)
                        ftp.Quit()
                    Catch
                        ' The quick disconnect's own errors are swallowed so that the bare Throw
                        ' passes on the original exception with its stack.
                        Try
                            ftp.QuitImmediately()
                        Catch
                        End Try
                        Throw
                    End Try
                Case FTPEngineType.MyComputerNetwork
                    ' CreateDirectory does nothing when the folder already exists.
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(target))
                    ' An existing file at target is overwritten.
                    IO.File.Copy(source, target, True)
                Case FTPEngineType.ApiDownLoad
                    ' The whole file is read into memory and sent under the file name part of
                    ' target.
                    _session.ApiClient.UploadNewDocumentFile(IO.File.ReadAllBytes(source), IO.Path.GetFileName(target))
            End Select
            ' An exception during the transfer skips this block, so the source is kept whenever
            ' sending fails.
            If mode = TransferMode.Move Then
                ' Cached copies are read-only; the flag is cleared before the delete.
                IO.File.SetAttributes(source, IO.FileAttributes.Normal)
                IO.File.Delete(source)
            End If
        End Sub
    End Class
End Namespace
