' Imports invoice document files into the archive and the database, and wraps a set of
' stored-procedure queries and UI event triggers used by the rest of the Invoices class. A
' file-path import runs from the list overload of ImportNewFiles, through the array overload, into
' ImportNewFiles(Files, CreateItem, ParentFolder). For each file, that method makes a new Guid,
' lets TransferNewFile write the document row under the name "Guid.extension", and then moves the
' file into the archive through _session.FTPService. ImportNewByteFiles does the same for
' in-memory files: it writes them to the cache folder, uploads them with the engine named in
' _session.Documents.FTPEngine, and then writes the row itself. All methods share _session for
' configuration, FTP settings and error reporting, and they log through DebugMessage, which only
' raises onDebugMessage.
Imports Syveza.BFOnline.Library
Imports Syveza.BFOnline.Interface
Imports System.Data.SqlClient
Imports System.Text
Imports Syveza.Invoices.Helper
Imports System.Windows.Forms
Imports System.IO
Imports BatchFlow = Syveza.BatchFlow4
Imports Syveza.BatchFlow4.Logging


Partial Public Class Invoices


    ''' <summary>
    ''' Raises onHideDocument. Any exception thrown by a handler is reported to the session and
    ''' swallowed, so the caller never sees it.
    ''' </summary>
    Public Sub HideDocument()
        Try
            DebugMessage("EVENT - Invoices.HideDocument", "")
            RaiseEvent onHideDocument()
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.HideDocument:" & ex.Message, ex)
        End Try


    End Sub
    ''' <summary>
    ''' Returns one Document for each row that p_GetDocumentListV2 gives for the item. A row whose
    ''' Document never gets an Id after three tries is dropped without error, so the list can be
    ''' shorter than the row count. Failures are reported and then rethrown as a new Exception that
    ''' carries only the message text.
    ''' </summary>
    Public Function GetDocumentList(ByVal ItemId As Guid) As List(Of Entities.Document)
        Try
            DebugMessage("Invoices.GetDocumentList", ItemId.ToString)
            Dim objParams(0) As SqlParameter
            objParams(0) = New SqlParameter
            With objParams(0)
                .DbType = DbType.Guid
                .ParameterName = "@itemId"
                .Value = ItemId
            End With

            ' The procedure call itself is retried up to three times. A Nothing dataset, or one
            ' with no tables, counts as a failed attempt. For example, if the first two calls
            ' return Nothing and the third returns a table, the rows of the third call are used.
            For i As Integer = 0 To 2
                Dim dsView As DataSet = ExecuteSp("p_GetDocumentListV2", objParams)
                If Not dsView Is Nothing Then
                    If dsView.Tables.Count > 0 Then

                        Dim List As List(Of Entities.Document) = New List(Of Entities.Document)()

                        For Each drvFile As DataRow In dsView.Tables(0).Rows

                            ' Will retry until the value has been read, but only three times.
                            For iRetryCount As Integer = 0 To 2
                                ' Each try builds a new Document from the row's Id column. Only
                                ' the first try whose Id is set is added to the list.
                                Dim newDoc As Entities.Document = New Entities.Document(drvFile("Id"), _session)


                                ' If a real value is read break for loop.
                                If newDoc.Id <> Nothing Then

                                    List.Add(newDoc)
                                    Exit For
                                End If
                            Next

                        Next
                        ' Returns on the first dataset that has a table, even when that table has
                        ' zero rows. In that case the result is an empty list and no further
                        ' attempts are made.
                        Return List

                    End If
                End If
            Next

            ' Reached only when all three calls gave Nothing or a dataset with no tables.
            Return New List(Of Entities.Document)()
        Catch ex As Exception

            DebugMessage("ERROR - Invoices.GetDocumentList", ex.Message)
            _session.Exceptions.Report("Invoices.GetDocumentList(ItemId):" & ex.Message, ex)
            Throw New Exception("Syveza.Invoices.GetDocumentList():" & ex.Message)
        End Try
    End Function

    ''' <summary>
    '''     This Importfunction will import files to SQL and FTP. Afterwards the Files are deleted from the originating
    '''     directory
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ImportNewFiles(Files As List(Of String)) As List(Of Guid)
        ' Converts the list to an array, so the defaults of the array overload apply: each file
        ' becomes a new item, with no parent folder.
        Return ImportNewFiles(Files.ToArray())
    End Function

    ''' <summary>
    ''' Eventhandler for Enterprise upload. Progress for every byte uploaded
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub onBytesSent(ByVal sender As Object, e As EnterpriseDT.Net.Ftp.BytesTransferredEventArgs)
        ' Forwards the FTP client's progress, as the remote file name and the byte count, to the
        ' Documents event. It is attached to objFTP.BytesTransferred in ImportNewByteFiles.
        _session.Documents.FireonBytesUploaded(e.RemoteFile, e.ByteCount)
    End Sub

    Public Function ImportNewFiles(Files() As String) As List(Of Guid)
        ' CreateItem True with Guid.Empty sends every file through p_AddNewDocument, the procedure
        ' that does not take @ParentFolder.
        Return ImportNewFiles(Files, True, Guid.Empty)
    End Function

    ''' <summary>
    ''' Records a file that ImportNewFiles is about to move into the archive: the document row
    ''' (p_AddNewDocument, or p_AddNewDocumentAsAttachment under parentFolder when no item is to be
    ''' created) gets the archive name "DocumentId.extension". No OIO work order is read from the
    ''' file, so the result is Nothing.
    ''' </summary>
    Public Function TransferNewFile(ByVal path As String, ByVal documentId As Guid, ByVal createItem As Boolean, ByVal parentFolder As Guid) As Entities.OIOInvoice
        Dim arParams As New List(Of Entities.QueryParameter)
        arParams.Add(New Entities.QueryParameter("@Id", DbType.Guid, documentId))
        ' The stored file name is the document id followed by the extension, dot included. For
        ' example, "C:\in\scan.pdf" with id X gives "X.pdf", the same name ImportNewFiles later
        ' gives the moved file.
        arParams.Add(New Entities.QueryParameter("@Filename", DbType.String, documentId.ToString() & IO.Path.GetExtension(path)))
        ' Only the bare original name is stored, without its directory.
        arParams.Add(New Entities.QueryParameter("@OrgFilename", DbType.String, IO.Path.GetFileName(path)))
        arParams.Add(New Entities.QueryParameter("@Uploader", DbType.String, _session.Users.CurrentUser.Id.ToString()))
        ' @ParentFolder is added only for p_AddNewDocumentAsAttachment, which files the document
        ' under an existing folder instead of creating an item.
        If Not createItem Then arParams.Add(New Entities.QueryParameter("@ParentFolder", DbType.Guid, parentFolder))
        ' createItem picks the procedure. The DataResult object is not read afterwards.
        Dim result As New Entities.DataResult(If(createItem, "p_AddNewDocument", "p_AddNewDocumentAsAttachment"), arParams, Entities.QueryDestination.Local, _session)
        Return Nothing
    End Function

    ''' <summary>
    ''' Moves files from Folder to ERROR_FTP
    ''' </summary>
    ''' <param name="Files"></param>
    ''' <remarks></remarks>
    Public Sub TransferErrorFiles(Files() As String)
        Try
            ' The log records only how many files were passed, not their names.
            DebugMessage("Invoices.TransferErrorFiles", "{list:" & Files.Length.ToString() & "}")
            Dim newIds As List(Of Guid) = New List(Of Guid)()
            
            _session.Performance.MeasureFTP(Sub()
                                                For Each FileName As String In Files
                                                    Dim fileNameOnly As String = Path.GetFileName(FileName)

                                                    ' No separator is inserted between BaseFolder and
                                                    ' "archive/", so BaseFolder has to end with one. For
                                                    ' example, a BaseFolder of "base/" and the file
                                                    ' "a.pdf" give "base/archive/a.pdf".
                                                    Dim targetPath As String = String.Format( _
                                                        "{0}archive/{1}", _session.Configuration.BaseFolder, fileNameOnly)

                                                    ' When the configured FTPAddress does not start with
                                                    ' "ftp:", the source name is given an "ERROR_FTP/"
                                                    ' prefix, cut to start at that prefix, and has its
                                                    ' backslashes turned into forward slashes. VB names
                                                    ' are case-insensitive, so FileName, fileName and
                                                    ' filename are the same loop variable.
                                                    If Not _session.Configuration.getKeyValue("FTPAddress") _
                                                        .StartsWith("ftp:") Then

                                                        FileName = "ERROR_FTP/" & fileName
                                                        filename = fileName.Substring(
                                                            fileName.IndexOf("ERROR_FTP")).Replace("\", "/")
                                                    End If

                                                    ' The catch sits outside MeasureFTP. An exception
                                                    ' that escapes it therefore stops the remaining
                                                    ' files, and it is only reported, not rethrown.
                                                    _session.FTPService.TransferFile(
                                                        FileName, targetPath,
                                                        Libraries.FTPService.TransferMode.Move)

                                                Next
                                            End Sub, "TransferErrorFiles (1e1ae951e170024fb446aa520830dda5)")


        Catch ex As Exception
            _session.Exceptions.Report("Invoices.TransferErrorFile(Files):" & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Moves each file into BaseFolder/toFolder under a new Guid name and returns those Guids in
    ''' input order. No document row is written here. If anything throws, the error is reported and
    ''' Nothing is returned instead of a partial list, and any files already moved stay moved.
    ''' </summary>
    Public Function TransferGotoFiles(Files() As String, toFolder As String, CreateItem As Boolean) As List(Of Guid)
        Try
            Dim workOrder As Entities.OIOInvoice = Nothing
            DebugMessage("Invoices.ImportNewFiles", "{list:" & Files.Length.ToString() & "}")
            Dim newIds As List(Of Guid) = New List(Of Guid)()


            _session.Performance.MeasureFTP(Sub()
                                                For Each FileName As String In Files
                                                    Dim fileNameOnly As String = Path.GetFileName(FileName)
                                                    Dim FileTypeOnlyWQ As String = Path.GetExtension(FileName)
                                                    ' Mid(..., 2) drops the leading dot, so ".pdf"
                                                    ' becomes "pdf" and the new name becomes "Guid.pdf".
                                                    Dim fileTypeOnly As String = Mid(FileTypeOnlyWQ, 2)
                                                    Dim DocId As Guid = Guid.NewGuid()

                                                    ' Unlike TransferErrorFiles, this method inserts a
                                                    ' "/" between BaseFolder and the folder name.
                                                    Dim targetPath As String = String.Format( _
                                                        "{0}/{1}", _session.Configuration.BaseFolder, toFolder)

                                                    Dim newFilename As String = String.Format("{0}.{1}", _
                                                                                              DocId.ToString(), _
                                                                                              fileTypeOnly)

                                                    ' MyComputerNetwork receives the full path under
                                                    ' BaseFolder/toFolder. EnterpriseDT receives only
                                                    ' "/Guid.ext", so toFolder does not take part in
                                                    ' that path. For any other engine value nothing is
                                                    ' transferred, but the Guid is still added to the
                                                    ' result.
                                                    Select Case _session.Documents.FTPEngine
                                                        Case FTPEngineType.MyComputerNetwork
                                                            Dim targetFile As String = String.Format("{0}/{1}", targetPath, newFilename)
                                                            _session.FTPService.TransferFile(
                                                                FileName, targetFile,
                                                                Libraries.FTPService.TransferMode.Move)
                                                        Case FTPEngineType.EnterpriseDT
                                                            Dim targetFile As String = String.Format("/{0}", newFilename)
                                                            _session.FTPService.TransferFile(
                                                                FileName, targetFile,
                                                                Libraries.FTPService.TransferMode.Move)
                                                    End Select

                                                    ' Ids are added in the same order as the input
                                                    ' files, so the two lists line up by index.
                                                    newIds.Add(DocId)
                                                Next
                                            End Sub, "TransferGotoFiles (295d7e26e5e60a4db7f96a2a2720c609)")

            Return newIds
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.ImportNewFile(Files):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the full path import for each file. It makes a new Guid, writes the document row
    ''' through TransferNewFile, moves the file into BaseFolder/archive as "Guid.ext", and collects
    ''' the Guid. If anything throws, the error is reported and Nothing is returned, while the files
    ''' handled before the failure stay registered and moved.
    ''' </summary>
    Public Function ImportNewFiles(Files() As String, CreateItem As Boolean, ParentFolder As Guid) As List(Of Guid)
        Try
            Dim workOrder As Entities.OIOInvoice = Nothing
            DebugMessage("Invoices.ImportNewFiles", "{list:" & Files.Length.ToString() & "}")
            Dim newIds As List(Of Guid) = New List(Of Guid)()

            _session.Performance.MeasureFTP(Sub()
                                                For Each FileName As String In Files
                                                    Dim fileNameOnly As String = Path.GetFileName(FileName)
                                                    Dim FileTypeOnlyWQ As String = Path.GetExtension(FileName)
                                                    Dim fileTypeOnly As String = Mid(FileTypeOnlyWQ, 2)
                                                    ' The same Guid serves as the database id and as the
                                                    ' archive file name, which is how a row and its file
                                                    ' are matched.
                                                    Dim DocId As Guid = Guid.NewGuid()

                                                    ' Last parameter is true to create item while creating new document
                                                    workOrder = _session.Invoices.TransferNewFile(FileName, DocId, CreateItem, ParentFolder)

                                                    ' Unlike the "{0}archive/" format used elsewhere in
                                                    ' this class, this format inserts a "/" after
                                                    ' BaseFolder.
                                                    Dim targetPath As String = String.Format( _
                                                        "{0}/{1}", _session.Configuration.BaseFolder, "archive")

                                                    Dim newFilename As String = String.Format("{0}.{1}", _
                                                                                              DocId.ToString(), _
                                                                                              fileTypeOnly)

                                                    ' The engine switch is the same as in
                                                    ' TransferGotoFiles. EnterpriseDT gets the
                                                    ' server-relative "/Guid.ext", and any other engine
                                                    ' value moves nothing.
                                                    Select Case _session.Documents.FTPEngine
                                                        Case FTPEngineType.MyComputerNetwork
                                                            Dim targetFile As String = String.Format("{0}/{1}", targetPath, newFilename)
                                                            _session.FTPService.TransferFile(
                                                                FileName, targetFile,
                                                                Libraries.FTPService.TransferMode.Move)
                                                        Case FTPEngineType.EnterpriseDT

                                                            Dim targetFile As String = String.Format("/{0}", newFilename)
                                                            _session.FTPService.TransferFile(
                                                                FileName, targetFile,
                                                                Libraries.FTPService.TransferMode.Move)

                                                    End Select
                                                    'Now that the work order is created and the files have been transfered
                                                    If Not ParentFolder = Guid.Empty Then
                                                        ' Logged only when the file was filed under a parent
                                                        ' folder.
                                                        DebugMessage("Invoices.ImportNewFiles", "CreateItem:" & CreateItem & " ParentFolder:" & ParentFolder.ToString())
                                                    End If

                                                    ' The id is added only after both the row write and
                                                    ' the move returned without throwing.
                                                    newIds.Add(DocId)

                                                    If Not workOrder Is Nothing Then
                                                        workOrder.SaveDataToItems(DocId)
                                                        ' ...and that is it. TransferNewFile is taking care of the rest.
                                                    End If
                                                Next

                                            End Sub, "ImportNewFiles (c5d981c230f87c4b8207c948a6461358)")

            ' The returned list lines up one to one with Files, because any failure ends the whole
            ' call with Nothing.
            Return newIds
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.ImportNewFile(Files):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Imports files held in memory. When EnterpriseDT is the engine, one FTP session is opened for
    ''' the whole batch. Each file is then cached to disk, uploaded, and registered as a document
    ''' row. A failure on one file shows a message box and moves on, so the returned list holds only
    ''' the files that succeeded. A failure while connecting returns Nothing.
    ''' </summary>
    Public Function ImportNewByteFiles(ByVal Files As List(Of FileInformationClass), CreateItem As Boolean,
        ParentFolder As Guid) As List(Of Guid)
        ' The client is created whatever the engine, but it is connected and quit only for
        ' EnterpriseDT.
        Dim objFTP As New EnterpriseDT.Net.Ftp.FTPClient()
        Try

            Dim workOrder As Entities.OIOInvoice = Nothing

            DebugMessage("Invoices.ImportNewFiles", "{list:" & Files.Count.ToString() & "}")

            Dim newIds As New List(Of Guid)

            ' The handler stays attached for the life of this local client, so progress is
            ' reported for each Put in the loop.
            AddHandler objFTP.BytesTransferred, AddressOf onBytesSent

            If _session.Documents.FTPEngine = FTPEngineType.EnterpriseDT Then
                ' The connection mode is read from configuration only once, then cached in
                ' Documents.FTPConnectionMode. After HasperformedFTPTest is set, later imports
                ' reuse the cached mode even if the configured method changes.
                If Not _session.Documents.HasperformedFTPTest Then
                    ' We have to check what the active company has set! It is only for the first time the system is set up and run.
                    If _session.Configuration.GetFTPMethod() = FTPConnectionMethod.Passive Then
                        _session.Documents.FTPConnectionMode = FTPConnectionMethod.Passive
                    Else
                        _session.Documents.FTPConnectionMode = FTPConnectionMethod.Active
                    End If
                    _session.Documents.HasperformedFTPTest = True
                End If

                If _session.Documents.FTPConnectionMode = FTPConnectionMethod.Active Then
                    objFTP.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
                Else
                    objFTP.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
                End If
                objFTP.RemoteHost = _session.Configuration.GetKeyValue("FTPAddress")
                objFTP.Timeout = _session.Configuration.FtpTimeOut
                objFTP.Connect()

                ' Binary mode sends the bytes unchanged, whereas ASCII transfers may rewrite line
                ' endings.
                objFTP.Login(_session.Configuration.BaseFolderUsername, _session.Configuration.BaseFolderPassword)
                objFTP.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY
                If _session.Documents.FTPConnectionMode = FTPConnectionMethod.Active Then
                    objFTP.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
                Else
                    objFTP.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
                End If
                ' Put below uses bare file names, so they land in BASESUBFOLDER when it is not
                ' blank, and in "archive" otherwise.
                If (_session.Configuration.GetKeyValue("BASESUBFOLDER").Trim() <> "") Then
                    objFTP.ChDir(_session.Configuration.GetKeyValue("BASESUBFOLDER"))
                Else
                    objFTP.ChDir("archive")
                End If
            End If

            For Each fileInfo As FileInformationClass In Files
                ' The per-file Try keeps one bad file from stopping the rest of the batch.
                Try
                    Dim FileNameOnly As String = fileInfo.FileName
                    Dim DocId As Guid = Guid.NewGuid()
                    ' Write file to disk

                    Dim cParam As String = _session.Invoices.CacheFolder & "\" & DocId.ToString() & "\" & FileNameOnly
                    ' Each document gets its own cache folder named after its Guid, so two files
                    ' with the same original name do not overwrite each other.
                    Dim cParamFolder As String = _session.Invoices.CacheFolder & "\" & DocId.ToString()
                    ' FileType is appended as is, with no dot added. For example, a FileType of
                    ' ".pdf" gives "Guid.pdf".
                    Dim newFilename As String = DocId.ToString() & fileInfo.FileType

                    workOrder = Nothing


                    ' Both events fire before anything is written, and they carry the byte length
                    ' and the original name.
                    _session.Documents.FireBeforeUploadfile(fileInfo.FileData.Length)
                    _session.Documents.FireFilenameUploading(fileInfo.FileName)

                    If _session.Invoices.CacheFolder <> "" Then
                        System.IO.Directory.CreateDirectory(cParamFolder)
                        System.IO.File.WriteAllBytes(cParam, fileInfo.FileData)
                        ' Make file read only.
                        Dim fInfo As FileInfo = New FileInfo(cParam)
                        ' Assigning Attributes replaces every other attribute, leaving the cached
                        ' copy with ReadOnly only.
                        fInfo.Attributes = FileAttributes.ReadOnly
                    End If

                    ' EnterpriseDT writes into the working directory chosen above.
                    ' MyComputerNetwork writes to BaseFolder & "archive/" with no separator added.
                    ' ApiDownLoad reads the cached bytes back and sends them through the API
                    ' client.
                    Select Case _session.Documents.FTPEngine
                        Case FTPEngineType.EnterpriseDT

                            objFTP.Put(cParam, newFilename)
                        Case FTPEngineType.MyComputerNetwork
                            My.Computer.Network.UploadFile(cParam,
                                                           _session.Configuration.BaseFolder & "archive/" & newFilename,
                                                           _session.Configuration.BaseFolderUsername,
                                                           _session.Configuration.BaseFolderPassword)

                        Case FTPEngineType.ApiDownLoad
                            Dim arrFile As Byte() = File.ReadAllBytes(cParam)
                            _session.ApiClient.UploadNewDocumentFile(arrFile, newFilename)

                    End Select

                    ' Now that the work order is created and the files have been transfered
                    Dim arParams As List(Of Entities.QueryParameter) = New List(Of Entities.QueryParameter)()
                    ' These are the same parameters TransferNewFile builds. Here they are sent
                    ' only after the upload, so a failed upload goes to the per-file catch without
                    ' writing a row.
                    arParams.Add(New Entities.QueryParameter("@Id", DbType.Guid, DocId))
                    arParams.Add(New Entities.QueryParameter("@Filename", DbType.String, newFilename))
                    arParams.Add(New Entities.QueryParameter("@OrgFilename", DbType.String, fileInfo.FileName))
                    arParams.Add(New Entities.QueryParameter("@Uploader", DbType.String, _session.Users.CurrentUser.Id.ToString()))

                    DebugMessage("Invoices.ImportnewFiles", "Importet:" & newFilename)

                    ' CreateItem picks p_AddNewDocument. Otherwise the file becomes an attachment
                    ' under ParentFolder, which is added only for that procedure.
                    If CreateItem Then

                        Dim result As Entities.DataResult = New Entities.DataResult("p_AddNewDocument",
                                                                                    arParams, Entities.QueryDestination.Local,
                                                                                    _session)
                    Else
                        arParams.Add(New Entities.QueryParameter("@ParentFolder", DbType.Guid, ParentFolder))

                        Dim result As Entities.DataResult = New Entities.DataResult("p_AddNewDocumentAsAttachment",
                                                                                    arParams, Entities.QueryDestination.Local,
                                                                                    _session)

                    End If
                    ' Reached only when the upload and the row write both succeeded for this file.
                    newIds.Add(DocId)


                    If Not workOrder Is Nothing Then
                        workOrder.SaveDataToItems(DocId)
                        ' ...and that is it. TransferNewFile is taking care of the rest.
                    End If
                Catch ex As Exception
                    DebugMessage("ERROR - Invoices.ImportNewFiles", ex.Message)
                    ' The message box blocks until the user closes it, once for every file that
                    ' fails, and then the loop continues.
                    MsgBox("Files could not be imported:" & ex.Message, MsgBoxStyle.Exclamation)
                End Try
            Next


            ' The session is closed normally only on this path. The outer catch closes it when an
            ' error occurs.
            If _session.Documents.FTPEngine = FTPEngineType.EnterpriseDT Then objFTP.Quit()
            Return newIds

        Catch ex As Exception
            _session.Exceptions.Report("Invoices.ImportNewFile(Files):" & ex.Message, ex)
            ' Closing is best effort here, and any error from Quit is ignored so that Nothing is
            ' still returned.
            If objFTP.IsConnected Then
                Try
                    objFTP.Quit()
                Catch
                End Try
            End If
            Return Nothing
        End Try

    End Function

    ''' <summary>
    '''  Moves a cached file to the archive folder and returns the document id.
    ''' </summary>
    ''' <param name="file"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TransferNewFile(ByVal file As Byte(), ByVal fileName As String, ByVal ParentFolder As Guid,
                                    ByVal documentId As Guid) As Guid

        ' Moves CacheFolder\fileName to BaseFolder & "archive/" & fileName and returns documentId
        ' unchanged. On failure the error is reported and Guid.Empty is returned, so callers can
        ' test for Empty.
        Try
            Dim workOrder As Entities.OIOInvoice = Nothing,
                newIds As List(Of Guid) = New List(Of Guid)()

            _session.Performance.MeasureFTP(Sub()

                                                ' As in TransferErrorFiles, no separator is added
                                                ' after BaseFolder.
                                                Dim targetPath As String = String.Format(
                                                    "{0}archive/{1}", _session.Configuration.BaseFolder, fileName)

                                                Dim sourcePath As String = String.Format(
                                                    _session.Invoices.CacheFolder & "\{0}", fileName)

                                                _session.FTPService.TransferFile(
                                                    sourcePath, targetPath,
                                                    Libraries.FTPService.TransferMode.Move)

                                            End Sub, "TransferNewFile (3fd20c66ea40f640b2d24e18e730286d)")

            Return documentId
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.ImportNewFile(Files):" & ex.Message, ex)
            Return Guid.Empty
        End Try

    End Function

    ''' <summary>
    ''' Returns the first row of the first table from p_GetItemRowById, or Nothing when there is no
    ''' table. An empty table makes Rows.Item(0) throw, and a Nothing dataset throws too; both are
    ''' reported and give Nothing.
    ''' </summary>
    Public Function GetItemRowById(ByVal Id As Guid) As DataRow
        Try

            ' Fetch current item data from database
            Dim objCmdParams(0) As SqlParameter
            objCmdParams(0) = New SqlParameter
            objCmdParams(0).DbType = DbType.Guid
            objCmdParams(0).ParameterName = "@Id"
            objCmdParams(0).Value = Id

            Dim _dsItem As DataSet = ExecuteSp("p_GetItemRowById", objCmdParams)
            If _dsItem.Tables.Count > 0 Then
                Return _dsItem.Tables(0).Rows.Item(0)
            Else : Return Nothing
            End If

        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetItemRowById(Id = " & Id.ToString() & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    Public Sub DisplayNoDocument()
        DebugMessage("EVENT - Invoices.DisplayNoDocument", "")
        ' Logs the event first, so the debug trace shows it even if a handler then throws. Handler
        ' exceptions are not caught here.
        RaiseEvent onDisplayNoDocument()
    End Sub

    Public Function GetInvoiceEditFields(Viewname As String) As List(Of Entities.InvoiceField)
        ' Looks up the field list for the view name in the session's InvoiceFields.
        Return _session.InvoiceFields.Fields(Viewname)
    End Function

    Public Sub FireHelpWindowClosed()
        RaiseEvent onHelpWindowClosed()
    End Sub

    ''' <summary>
    ''' Returns the "Antal" column of the first row. If the query throws, the error is reported and
    ''' the function ends without a Return, so the caller gets 0, the default for Integer.
    ''' </summary>
    Public Function GetItemsUserOwnerCount(ByVal UserLogin As String) As Integer
        Try

            Dim objCmdParams(0) As SqlParameter
            objCmdParams(0) = New SqlParameter
            objCmdParams(0).DbType = DbType.String
            objCmdParams(0).ParameterName = "@Name"
            objCmdParams(0).Value = UserLogin

            Dim dsAntal As DataSet = ExecuteSp("p_GetItemsUserOwnerCount", objCmdParams)
            Return dsAntal.Tables(0).Rows(0).Item("Antal")
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetItemsUserOwnerCount(UserLogin= " & UserLogin & "):" & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 without touching the database unless the inbox_rowcount setting is exactly "1".
    ''' </summary>
    Public Function GetInboxRowCount(ByVal MenuAction As String) As Integer
        DebugMessage("Invoices.GetInbox", "Action=" & MenuAction)

        Try
            If _session.Configuration.GetKeyValue("inbox_rowcount") <> "1" Then
                Return 0
            End If

            ' MenuAction is "user,view". The user part goes through ParseValues, so
            ' "%LOGIN%,Inbox" queries the current login with the view "Inbox". Fewer than two
            ' parts throws, which is reported and rethrown.
            Dim values() As String = MenuAction.Split(","c)

            Dim strUser As String = ParseValues(values(0))
            Dim strView As String = values(1)

            Dim objCmdParams(1) As SqlParameter
            objCmdParams(0) = New SqlParameter
            objCmdParams(0).DbType = DbType.String
            objCmdParams(0).ParameterName = "@Name"
            objCmdParams(0).Value = strUser

            objCmdParams(1) = New SqlParameter
            objCmdParams(1).DbType = DbType.String
            objCmdParams(1).ParameterName = "@ViewName"
            objCmdParams(1).Value = strView

            Dim dsAntal As DataSet = ExecuteSp("p_GetInboxRowCount", objCmdParams)
            Return dsAntal.Tables(0).Rows(0).Item("Antal")

        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetInboxRowCount(Menuaction=" & MenuAction & "):" & ex.Message, ex)
            Throw New Exception("Syveza.Invoices.GetInboxRowCount(" & MenuAction & "): " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Builds a SQL filter fragment from the docid values of p_OCRSearch. For example, rows 5 and 7
    ''' give "docid in(5,7)", and no rows gives "". There is no Try, so database errors reach the
    ''' caller.
    ''' </summary>
    Public Function OCRSearch(ByVal Search As String) As String

        Dim objCmdParams(0) As SqlParameter
        objCmdParams(0) = New SqlParameter
        objCmdParams(0).DbType = DbType.String
        objCmdParams(0).ParameterName = "@Search"
        objCmdParams(0).Value = Search

        Dim strIds As New StringBuilder

        Dim _dsItem As DataSet = ExecuteSp("p_OCRSearch", objCmdParams)
        If _dsItem Is Nothing Then Return ""
        If _dsItem.Tables.Count = 0 Then Return ""

        For Each drItem As DataRow In _dsItem.Tables(0).Rows
            If strIds.Length = 0 Then
                strIds.Append(drItem("docid").ToString)
            Else
                strIds.Append("," & drItem("docid").ToString)
            End If
        Next

        If strIds.Length > 0 Then
            Return "docid in(" & strIds.ToString() & ")"
        Else : Return ""
        End If
    End Function

    ''' <summary>
    ''' Replaces the placeholders with the current user's login, the user's name, and the translated
    ''' text for "SEARCH". Replace is case-sensitive. "SEARCH" has no % delimiters, so it is
    ''' replaced inside any larger word too. If a lookup throws, the replacements made so far are
    ''' returned.
    ''' </summary>
    Public Function ParseValues(ByVal s As String) As String
        Try
            s = s.Replace("%LOGIN%", _session.Users.CurrentUser.UserLogin)
            s = s.Replace("%USERNAME%", _session.Users.CurrentUser.UserInfo.Name)
            s = s.Replace("SEARCH", _session.Translate.GetText("SEARCH"))
            Return s

        Catch ex As Exception
            Return s
        End Try
    End Function

    Public Sub DisplayCurrentRowFields(ByVal View As String, ByVal Isreadonly As Boolean)
        DebugMessage("EVENT - Invoices.DisplayCurrentRowFields", View)
        RaiseEvent onDisplayCurrentRowFields(View, Isreadonly)
    End Sub

    Public Function GetFilesToOCR() As List(Of Entities.Document)
        DebugMessage("Invoices.GetFilesToOCR", "")

        Dim _lstResult As New List(Of Entities.Document)
        Try
            ' The procedure is called with no parameters, so the cast only picks the array
            ' overload of ExecuteSp.
            Dim _dsFiles As DataSet = ExecuteSp("p_FilesToOCR", CType(Nothing, SqlClient.SqlParameter()))
            ' A Nothing dataset gives an empty list. Errors are reported and then rethrown with
            ' the original exception kept as the inner exception.
            If Not _dsFiles Is Nothing Then
                For Each drRow As DataRow In _dsFiles.Tables(0).Rows
                    _lstResult.Add(New Entities.Document(drRow("id"), _session))
                Next
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetFilesToOCR():" & ex.Message, ex)
            Throw New Exception("Syveza.Invoices.GetFilesToOCR():" & ex.Message, ex)
        End Try

        Return _lstResult
    End Function

    ''' <summary>
    ''' Returns "" when there is no dataset, no row, or an error. A dataset without tables throws on
    ''' Tables(0) and also ends up as "" through the catch.
    ''' </summary>
    Public Function GetOCRText(ByVal FileId As Guid) As String
        DebugMessage("Invoices.GetOCRText", "FileId: " & FileId.ToString)
        Try
            Dim objCmdParams(0) As SqlParameter
            objCmdParams(0) = New SqlParameter
            objCmdParams(0).DbType = DbType.Guid
            objCmdParams(0).ParameterName = "@FileId"
            objCmdParams(0).Value = FileId

            Dim _dsItem As DataSet = ExecuteSp("p_GetOCRText", objCmdParams)

            If _dsItem Is Nothing Then Return ""
            If _dsItem.Tables(0).Rows.Count = 0 Then Return ""

            Return _dsItem.Tables(0).Rows.Item(0).Item("ocrtext").ToString()
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetOCRText(FileId=" & FileId.ToString() & "):" & ex.Message, ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Every log call in this class goes through this event, so with no handler attached nothing is
    ''' recorded.
    ''' </summary>
    Public Sub DebugMessage(ByVal ModuleName As String, ByVal Message As String)
        RaiseEvent onDebugMessage(ModuleName, Message)
    End Sub

    ''' <summary>
    ''' Writes tab-separated text, not a real workbook, in UTF-16 with a byte-order mark. Columns
    ''' whose names start with "_" are left out of both the header and the rows, and DBNull becomes
    ''' an empty cell. Columns Name, _Key and Amount with the row ("A", 1, 10) give "Name\tAmount\t"
    ''' and then "A\t10\t", each line ending with a tab and CRLF.
    ''' </summary>
    Public Function SaveDataTableToXLS(ByVal Table As DataTable, ByVal Filename As String) As Boolean
        Try
            ' Any existing file is deleted first, so a failed write can leave no file at all.
            If File.Exists(Filename) Then File.Delete(Filename)

            Dim strData As New StringBuilder

            For Each dc As DataColumn In Table.Columns
                If Not dc.ColumnName.StartsWith("_") Then
                    strData.Append(dc.ColumnName & vbTab)
                End If
            Next
            strData.Append(vbCrLf)
            For Each dr As DataRow In Table.Rows
                For Each dc As DataColumn In Table.Columns
                    If Not dc.ColumnName.StartsWith("_") Then
                        If dr(dc.ColumnName).Equals(System.DBNull.Value) Then
                            strData.Append(String.Empty & vbTab)
                        Else
                            ' Only CRLF pairs are removed from values. A lone LF or a tab inside a
                            ' value still breaks the row layout.
                            strData.Append(dr(dc.ColumnName).ToString.Replace(vbCrLf, "") & vbTab)
                        End If
                    End If
                Next
                strData.Append(vbCrLf)
            Next

            File.WriteAllText(Filename, strData.ToString, Encoding.Unicode)

            Return True

        Catch ex As Exception
            _session.Exceptions.Report("Invoices.SaveDatatableToXLS(Filename=" & Filename & "):" & ex.Message, ex)
            Return False
        End Try

    End Function

    Public Function GetDataTableFromCustomSp(ByVal Ids As List(Of Guid), ByVal SpName As String) As DataTable
        Try

            Dim spParams(0) As SqlParameter
            spParams(0) = New SqlParameter
            spParams(0).DbType = DbType.String
            spParams(0).ParameterName = "@Ids"
            spParams(0).Value = String.Join(",", Ids)

            Dim dsResultat As DataSet = ExecuteSp(SpName, spParams)

            If Not dsResultat Is Nothing Then
                If dsResultat.Tables.Count > 0 Then
                    Return dsResultat.Tables(0)
                Else
                    Return Nothing
                End If
            Else : Return Nothing
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetDataTableFromCustomSp(Ids=" & Ids.Count.ToString() & "): " & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Collects the "name" column of p_GetTableColumnNames. A Nothing dataset gives an empty list,
    ''' and an error gives Nothing.
    ''' </summary>
    Public Function GetTableColumnNames(ByVal TableName As String) As List(Of String)
        Try
            Dim lstValues As New List(Of String)

            Dim objCmdParams(0) As SqlParameter
            objCmdParams(0) = New SqlParameter
            objCmdParams(0).DbType = DbType.String
            objCmdParams(0).ParameterName = "@TableName"
            objCmdParams(0).Value = TableName

            Dim _ds As DataSet = ExecuteSp("p_GetTableColumnNames", objCmdParams)
            If Not _ds Is Nothing Then
                For Each dr As DataRow In _ds.Tables(0).Rows
                    lstValues.Add(dr("name").ToString())
                Next
            End If

            Return lstValues

        Catch ex As Exception
            _session.Exceptions.Report("Invoices.GetTableColumnNames(Tablename=" & TableName & "):" & ex.Message, ex)
            Return Nothing
        End Try
    End Function

    Public Sub AtomTimerElapsed(ByVal Modulename As String, ByVal FunctionName As String, ByVal Duration As Double)
        ' Passes the timing through unchanged, and Duration keeps whatever unit the caller
        ' measured in.
        RaiseEvent onAtomTimerElapsed(Modulename, FunctionName, Duration)
    End Sub

    Public Sub ChangeRow(ByVal NextRow As Boolean)
        DebugMessage("EVENT - ChangeRow", NextRow.ToString())
        ' NextRow selects the direction of the move; its meaning is left to the handlers.
        RaiseEvent onChangeRow(NextRow)
    End Sub

    Public Sub DocumentTypeChanged(ByVal id As Integer)
        DebugMessage("EVENT - DocumentTypeChanged", id.ToString)
        RaiseEvent onDocumentTypeChanged(id)
    End Sub

    ''' <summary>
    ''' The document type of the current row, from the API.
    ''' </summary>
    Public Function GetDocumentType() As BFOnline.Library.DTO.DocumentType
        ' The DocumentType column of CurrentRow is converted with CInt, which throws if the value
        ' is DBNull.
        Return _session.ApiClient.GetDocumentTypes(CInt(CurrentRow("DocumentType")))
    End Function

    Public Sub CustomListProfileChanged(ByRef profile As DTO.CustomList.Profile)
        RaiseEvent onCustomListProfileChanged(profile)
    End Sub

    Public Sub ShowCustomListTemplateList()
        RaiseEvent onShowCustomListTemplateList()
    End Sub

    Public Sub ShowCustomListTemplateAdd()
        RaiseEvent onShowCustomListTemplateAdd()
    End Sub

    Public Sub ChangeCustomListProfile()
        RaiseEvent onChangeCustomListProfile()
    End Sub

    ''' <summary>
    ''' Marks the item as exported to the ERP system (p_SetERPExportFlag).
    ''' </summary>
    Public Sub SetERPExportFlag(ByVal ItemId As Guid)
        Dim params As New List(Of Entities.QueryParameter)
        params.Add(New Entities.QueryParameter("@ItemId", DbType.Guid, ItemId))
        ' Unlike most methods in this class, this one has no Try, so procedure errors reach the
        ' caller.
        ExecuteSp("p_SetERPExportFlag", params)
    End Sub

    Public Sub FireColumnValueChanged()
        RaiseEvent onColumnValueChanged()
    End Sub

    Public Sub SetSearchColumnValue(ByVal columnName As String, ByVal value As Object)
        Try
            ' The ?. operator makes a Nothing value log as empty text instead of throwing before
            ' the event is raised.
            DebugMessage("EVENT - SetSearchColumnName", columnName & " = " & value?.ToString())
            RaiseEvent onSetSearchColumnValue(columnName, value)
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.SetSearchColumnValue(Column = " & columnName & "):" & ex.Message, ex)
        End Try
    End Sub

    Public Sub SetColumnValue(ByVal ColumnName As String, ByVal Value As Object)
        Try
            DebugMessage("EVENT - SetColumnName", ColumnName & " = " & Value?.ToString())
            ' Handler exceptions are reported under the column name and are not passed on to the
            ' caller.
            RaiseEvent onSetColumnValue(ColumnName, Value)
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.SetColumnValue(Column = " & ColumnName & "):" & ex.Message, ex)
        End Try
    End Sub

    Public Sub SetCreditorIsValid(ByVal ColumnName As String, ByVal Value As Boolean)
        Try
            ' Only raises the event. Whether the creditor counts as valid is up to the handlers.
            RaiseEvent onSetCreditorIsValid(ColumnName, Value)
        Catch ex As Exception
            _session.Exceptions.Report("Invoices.SetColumnValue(Column = " & ColumnName & "):" & ex.Message, ex)
        End Try
    End Sub

End Class
