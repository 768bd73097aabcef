' Manages a session's archive documents: it lists them per folder through an in-memory cache,
' uploads files as new documents or new versions, checks them out and in, opens them, and fetches
' their contents into a local cache folder by FTP, a network download or an API call. Database
' work goes through stored procedures run by the session's Invoices object. EnsureDownload is the
' shared step that puts a document's file at LocalReadonlyFilePath, and CheckOut and OpenDocument
' rely on it before they touch that file. CheckIn reuses UploadFiles, which turns the checked-in
' file into a new version and clears the folder's cached listing. The FTP connection mode is
' copied from configuration once per instance and kept as a user setting for each computer.
Imports edtFTPnet
Imports System.IO
Imports System.Text.UTF8Encoding
Imports Microsoft.Win32
Imports Syveza.BatchFlow4.Logging
Imports System.Data.SqlClient

Public Class Documents
#Region "variables"
    ''' <summary>
    ''' Maps a folder Guid to the List(Of Document) last loaded for it by GetDocumentsInFolder.
    ''' Entries stay until ClearFolderCache, ClearCache or a forced reload replaces them, so every
    ''' caller reading a cached folder gets the same list instance.
    ''' </summary>
    Private CacheList As New Hashtable
#End Region
#Region "Properties"
    Private _FTPConnectionMode As EnterpriseDT.Net.Ftp.FTPConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
#End Region

#Region "events"
    ''' <summary>
    ''' Raised with user-facing text that has already gone through the session's translation, for
    ''' example when a checked-out file is missing at check-in or when no program is associated with
    ''' a file.
    ''' </summary>
    Public Event ShowMessage(ByVal Message As String)

    ''' <summary>
    ''' Raised once for each existing file in UploadFiles, carrying the resulting document and
    ''' whether it became a new document, became a new version or was skipped as checked out.
    ''' </summary>
    Public Event onFileUpload(ByVal e As Syveza.Entities.UploadEvent)
    Public Event onBytesUploaded(ByVal FileName As String, ByVal ByteCount As Long)
    Public Event onBeforeUploadBatch()
    Public Event FilenameUploading(filename As String)
    Public Event BeforeuploadFile(Size As Long)
    Public Event onUploadComplete()
#End Region

#Region "Api"
    ''' <summary>
    ''' Backing value for FtpEngineIsExternal. Its getter overwrites it from user settings on every
    ''' read, so this default only matters before the first read.
    ''' </summary>
    Private _FtpEngineIsExternal As Boolean = True
#End Region

#Region "Constructors"
    ''' <summary>
    ''' The session supplies configuration, user settings, database access and the other document
    ''' services that every member here uses.
    ''' </summary>
    Sub New(ByRef ses As Session)
        _session = ses
    End Sub
#End Region

#Region "properties"
    ''' <summary>
    ''' Set once the FTP connection mode has been copied from configuration into the per-computer
    ''' user setting, so GetFileAsStream and the download methods make that copy only on their first
    ''' FTP use per instance. Setting it back to False forces the copy again.
    ''' </summary>
    Private _HasPerformedFTPTest As Boolean = False
    Public Property HasperformedFTPTest() As Boolean
        Get
            Return _HasPerformedFTPTest
        End Get
        Set(value As Boolean)
            _HasPerformedFTPTest = value
        End Set
    End Property
#End Region

#Region "Stored procedures usage"
    ''' <summary>
    ''' Saves a document's rotation through a stored procedure. Failures go to the session's
    ''' exception handler and are not rethrown, so callers get no signal that the update did not
    ''' happen.
    ''' </summary>
    Public Sub SetRotation(Id As Guid, Rotation As Integer)
        Try
            Dim p As New List(Of Entities.QueryParameter)
            p.Add(New Syveza.Entities.QueryParameter("@Id", DbType.Guid, Id))
            p.Add(New Syveza.Entities.QueryParameter("@Rotation", DbType.Int32, Rotation))
            _session.Invoices.ExecuteSp("p_Document_SetRotation", p)
        Catch ex As Exception
            _session.Exceptions.Report("documents.Setrotation():" & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Enums"
    Private _LocalUserAppDataPath As String = String.Empty
    Public Property LocalUserAppDataPath() As String
        Get
            Return _LocalUserAppDataPath
        End Get
        Set(value As String)
            _LocalUserAppDataPath = value
        End Set
    End Property
    Private _LocalUserProgramPath As String = "Programs\\SyveZa\\BatchFlow4"
    Public Property LocalUserProgramPath() As String
        Get
            Return _LocalUserProgramPath
        End Get
        Set(value As String)
            _LocalUserProgramPath = value
        End Set
    End Property
    Private _AlternativDataFolder As String = ""
    Public Property AlternativDataFolder() As String
        Get
            Return _AlternativDataFolder
        End Get
        Set(value As String)
            _AlternativDataFolder = value
        End Set
    End Property
#End Region

#Region "CacheManagement"

    ''' <summary>
    ''' Sweeps the invoice cache folder and deletes subfolders and loose files whose creation time
    ''' is more than 30 days ago. For example, a folder created 31 days ago gives TotalDays of about
    ''' 31, which is above 30, so it is deleted; one created exactly 30 days ago is kept.
    ''' </summary>
    Public Sub CleanCache()
        Try
            Dim cacheDir As New DirectoryInfo(_session.Invoices.CacheFolder)
            For Each subDir As DirectoryInfo In cacheDir.GetDirectories()
                ' Each entry has its own Try, so one locked or vanished item does not stop the
                ' sweep, and its error is dropped silently; the outer Try only covers reading the
                ' cache folder itself.
                Try
                    If (DateTime.UtcNow - subDir.CreationTimeUtc).TotalDays > 30 Then
                        ' Files are set to Normal first because a read-only attribute, which the
                        ' download methods put on cached copies, makes FileInfo.Delete throw. The
                        ' recursive directory delete then removes whatever is left, including
                        ' nested folders.
                        For Each subFile As FileInfo In subDir.GetFiles()
                            subFile.Attributes = FileAttributes.Normal
                            subFile.Delete()
                        Next
                        subDir.Delete(True)
                    End If
                Catch
                End Try
            Next
            ' Loose files directly inside the cache folder get the same 30-day rule, again with
            ' their read-only attribute cleared before deletion.
            For Each cacheFile As FileInfo In cacheDir.GetFiles()
                Try
                    If (DateTime.UtcNow - cacheFile.CreationTimeUtc).TotalDays > 30 Then
                        cacheFile.Attributes = FileAttributes.Normal
                        cacheFile.Delete()
                    End If
                Catch
                End Try
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Drops only this folder's cached list, so the next GetDocumentsInFolder call for it reads the
    ''' database again.
    ''' </summary>
    Public Sub ClearFolderCache(FolderId As Guid)
        If CacheList.Contains(FolderId) Then CacheList.Remove(FolderId)
    End Sub

    ''' <summary>
    ''' These public raisers let code outside this class report upload progress through this
    ''' object's events.
    ''' </summary>
    Public Sub FireBeforeUploadfile(size As Long)
        RaiseEvent BeforeuploadFile(size)
    End Sub
    Public Sub FireonBytesUploaded(filename As String, Bytecount As Long)
        RaiseEvent onBytesUploaded(filename, Bytecount)
    End Sub
    Public Sub FireFilenameUploading(filename As String)
        RaiseEvent FilenameUploading(filename)
    End Sub
#End Region

#Region "document manipulation"
    ''' <summary>
    ''' Only the parent id is changed and saved. CacheList is not touched, so cached lists for the
    ''' old and the new folder keep showing the earlier state until they are cleared.
    ''' </summary>
    Public Sub MovetoFolder(Doc As Entities.Document, NewFolderId As Guid)
        Doc.ParentFolderId = NewFolderId
        Doc.Save()
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Chooses the download route for EnsureDownload from the FTPCONNECTION_ENGINE configuration
    ''' key, where an empty value counts as "0". "0" gives ApiDownLoad when USE_API_FILETRANSFER is
    ''' "1" and EnterpriseDT otherwise, "1" gives MyComputerNetwork, and "2" gives ApiDownLoad.
    ''' </summary>
    Public Property FTPEngine() As FTPEngineType
        Get
            Dim strPcName As String = My.Computer.Name
            Dim sUseApi As String = _session.Configuration.GetKeyValue("USE_API_FILETRANSFER")
            Dim sFtpEngine As String = _session.Configuration.GetKeyValue("FTPCONNECTION_ENGINE")
            If sFtpEngine.Length = 0 Then sFtpEngine = "0"
            Select Case sFtpEngine
                Case "0"
                    If sUseApi = "1" Then
                        Return FTPEngineType.ApiDownLoad
                    Else
                        Return FTPEngineType.EnterpriseDT
                    End If
                Case "1"
                    Return FTPEngineType.MyComputerNetwork
                Case "2"
                    Return FTPEngineType.ApiDownLoad
            End Select

        End Get
        Set(value As FTPEngineType)
            ' Stores the enum's integer value as text under the same key the getter reads.
            _session.Configuration.SetKeyValue("FTPCONNECTION_ENGINE", CInt(value).ToString)
        End Set

    End Property
    ''' <summary>
    ''' Backed by the user setting FTPCONNECTION_ENGINE with a default of "TRUE". The getter treats
    ''' anything other than exactly "TRUE" as False, and the setter writes "TRUE" or "FALSE" through
    ''' ToUpper so that the comparison matches.
    ''' </summary>
    Public Property FtpEngineIsExternal() As Boolean
        Get
            If _session.UserSettings.GetSetting("FTPCONNECTION_ENGINE", "TRUE").Value = "TRUE" Then

                _FtpEngineIsExternal = True
            Else
                _FtpEngineIsExternal = False
            End If
            Return _FtpEngineIsExternal
        End Get
        Set(ByVal value As Boolean)
            _FtpEngineIsExternal = value
            _session.UserSettings.SetValue("FTPCONNECTION_ENGINE", value.ToString.ToUpper)
        End Set
    End Property

    ''' <summary>
    ''' Active or passive FTP mode, kept as a user setting whose key ends with the trimmed computer
    ''' name, so each machine keeps its own choice. A missing setting reads as "ACTIVE".
    ''' </summary>
    Public Property FTPConnectionMode() As FTPConnectionMethod
        Get
            Select Case _session.UserSettings.GetSetting("FTPCONNECTION_" & My.Computer.Name.Trim(), "ACTIVE").Value
                Case "ACTIVE"
                    Return FTPConnectionMethod.Active
                Case "PASSIVE"
                    Return FTPConnectionMethod.Passive
            End Select
        End Get
        Set(value As FTPConnectionMethod)
            If value = FTPConnectionMethod.Active Then
                _session.UserSettings.SetValue("FTPCONNECTION_" & My.Computer.Name.Trim, "ACTIVE")
            Else
                _session.UserSettings.SetValue("FTPCONNECTION_" & My.Computer.Name.Trim, "PASSIVE")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Rejects names that start with a space, are blank, or contain \ / : " ? or |. It then tests
    ''' the name for real by creating and deleting a directory with that name under the cache
    ''' folder, so the file system has the final say. Any exception gives False.
    ''' </summary>
    Public Function isValidDirectoryName(Folder As String) As Boolean
        Try
            If Folder.StartsWith(" ") Then Return False
            If Folder.Trim = "" Then Return False
            If Folder.Contains("\") Then Return False
            If Folder.Contains("/") Then Return False
            If Folder.Contains(":") Then Return False
            If Folder.Contains(Chr(34)) Then Return False
            If Folder.Contains("?") Then Return False
            If Folder.Contains("|") Then Return False


            ' An existing directory with that name is removed first so that the create below is a
            ' real test. Directory.Delete without the recursive flag throws on a non-empty
            ' directory, and the Catch turns that into False.
            If Directory.Exists(_session.Invoices.CacheFolder & "\" & Folder) Then
                Directory.Delete(_session.Invoices.CacheFolder & "\" & Folder)
            End If


            Directory.CreateDirectory(_session.Invoices.CacheFolder & "\" & Folder)
            If Directory.Exists(_session.Invoices.CacheFolder & "\" & Folder) Then
                Directory.Delete(_session.Invoices.CacheFolder & "\" & Folder)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds one Document for each row id that the flow procedure returns, with no caching. A
    ''' Nothing dataset gives an empty list.
    ''' </summary>
    Public Function GetDocumentsInFlow() As List(Of Entities.Document)
        Dim out As New List(Of Entities.Document)
        Dim ds As DataSet = _session.Invoices.ExecuteSp("p_BoardFlow_GetDocumentsInFlow", CType(Nothing, SqlClient.SqlParameter()))
        If Not ds Is Nothing Then
            For Each r As DataRow In ds.Tables(0).Rows
                out.Add(New Entities.Document(r("Id"), _session))
            Next
        End If
        Return out
    End Function
    ''' <summary>
    ''' Same as the two-argument overload but uses the cached list when one exists.
    ''' </summary>
    Public Function GetDocumentsInFolder(ByVal FolderId As Guid) As List(Of Entities.Document)
        Return GetDocumentsInFolder(FolderId, False)
    End Function
    ''' <summary>
    ''' Returns the cached list for the folder unless IgnoreCache is set. Otherwise it drops any old
    ''' entry, reads the folder through p_Documents_GetFolder and caches the new list, even when it
    ''' is empty. On an error the exception is reported and the list built so far is returned
    ''' without being cached.
    ''' </summary>
    Public Function GetDocumentsInFolder(ByVal FolderId As Guid, ByVal IgnoreCache As Boolean) As List(Of Entities.Document)

        Dim out As New List(Of Entities.Document)
        Try
            If CacheList.Contains(FolderId) And Not IgnoreCache Then
                Return CacheList(FolderId)
            End If
            ' The removal is needed before the Add below, because Hashtable.Add throws on a key
            ' that is already present.
            If CacheList.Contains(FolderId) Then CacheList.Remove(FolderId)
            Dim parameters(0) As SqlParameter
            parameters(0) = New SqlParameter
            parameters(0).DbType = DbType.Guid
            parameters(0).ParameterName = "@FolderId"
            parameters(0).Value = FolderId
            Dim data As DataSet = _session.Invoices.ExecuteSp("p_Documents_GetFolder", parameters)
            With data
                If Not data Is Nothing Then
                    If data.Tables.Count > 0 Then

                        For Each r As DataRow In data.Tables(0).Rows
                            out.Add(New Entities.Document(r("id"), _session))
                        Next
                    End If
                End If
            End With
            CacheList.Add(FolderId, out)
            Return out
        Catch ex As Exception
            _session.Exceptions.Report("documents.GetdocumentsInFolder():" & ex.Message, ex)
            Return out
        End Try
    End Function

    ''' <summary>
    ''' Returns a new Guid with the same fixed value on every read, so callers must compare it by
    ''' value.
    ''' </summary>
    Public ReadOnly Property BoardDocTrashId() As Guid
        Get
            Return New Guid("3a6bcb8f-2db8-44c1-9169-ccc28428939e")
        End Get
    End Property

    ''' <summary>
    ''' Wraps a single path in an array so that one file goes through the batch logic below.
    ''' </summary>
    Public Sub UploadFiles(File As String, FolderId As Guid)
        Dim f() As String = {File}
        UploadFiles(f, FolderId)
    End Sub
    ''' <summary>
    ''' Splits the paths into files with no document of that name in the target folder and files
    ''' that match one; paths that do not exist are skipped without an event. New files are imported
    ''' in one call and placed in the folder, and matches become new versions unless checked out.
    ''' Events go out per file, then onUploadComplete, and the folder's cache entry is cleared last.
    ''' </summary>
    Public Sub UploadFiles(ByVal Files() As String, ByVal FolderId As Guid)
        RaiseEvent onBeforeUploadBatch()
        Dim _existingDocs As New List(Of Entities.Document)
        Dim _NewFiles As New List(Of String)
        For Each s In Files
            If File.Exists(s) Then
                Dim I As New FileInfo(s)

                Dim ExistingDocument As Entities.Document = _session.Documents.GetDocumentByFilename(I.Name, FolderId)
                If ExistingDocument Is Nothing Then
                    _NewFiles.Add(s)
                Else
                    ' Tag carries the local path to the version step below, which needs the file
                    ' again after the matching document has been found.
                    ExistingDocument.Tag = s 'Save path as tag for future reference
                    _existingDocs.Add(ExistingDocument)
                End If
            End If
        Next
        ' Each Id returned by the import becomes a Document that is moved into the target folder
        ' and announced as NewFileOk.
        For Each Id As Guid In _session.Invoices.ImportNewFiles(_NewFiles)
            Dim D As New Entities.Document(Id, _session)
            D.ParentFolderId = FolderId
            D.Save()
            Dim e As New Entities.UploadEvent
            e.Document = D
            e.EventResult = Entities.EventType.NewFileOk
            RaiseEvent onFileUpload(e)
        Next
        'Check if files exists allready - and can be used as update 
        For Each E As Entities.Document In _existingDocs
            Dim Ev As New Entities.UploadEvent
            Ev.Document = E
            ' For a match, the file is imported as a fresh document ZDoc, the old document is
            ' placed beneath ZDoc, and ZDoc takes the old one's place in the folder. For example,
            ' if the existing document is version 2, ZDoc becomes version 3 in FolderId, and the
            ' version-2 document, with every document already under it, ends up with
            ' ParentFolderId = ZDoc.Id.
            If Not E.IsCheckedOut Then 'Drop if file is checked out in client 
                Dim f() As String = {E.Tag.ToString}
                ' The import receives one path here, and only the first returned Id is used.
                Dim Lastid As Guid = _session.Invoices.ImportNewFiles(f).Item(0)
                Dim ZDoc As New Entities.Document(Lastid, _session)
                E.ParentFolderId = ZDoc.Id
                E.Save()
                ' MoveUnderParent repeats the parent assignment and then walks the old document's
                ' own children, so earlier versions end up directly under the newest one instead
                ' of nested.
                MoveUnderParent(ZDoc.Id, E)
                ZDoc.Version = E.Version + 1
                ZDoc.ParentFolderId = FolderId
                ZDoc.Save()

                Dim targetFolder As String = ""
                If Not _session.TreeItems.GetItem(FolderId) Is Nothing Then
                    targetFolder = _session.TreeItems.GetItem(FolderId).Path
                End If

                Ev.EventResult = Entities.EventType.NewVersion
            Else 'File is checked out
                Ev.EventResult = Entities.EventType.IsCheckedOut
            End If

            RaiseEvent onFileUpload(Ev)
        Next
        RaiseEvent onUploadComplete()

        ' This runs after the events, so handlers of onFileUpload or onUploadComplete that list
        ' this folder through the cache still get the list cached before the upload.
        _session.Documents.ClearFolderCache(FolderId)
    End Sub
    ''' <summary>
    ''' Recursively sets the ParentFolderId of SubDoc and of every document found beneath it to
    ''' PriDocId. Children are looked up with GetDocumentsInFolder, which uses CacheList, so a
    ''' cached list for a document id is what supplies its children.
    ''' </summary>
    Private Sub MoveUnderParent(PriDocId As Guid, SubDoc As Entities.Document)

        SubDoc.ParentFolderId = PriDocId
        SubDoc.Save()
        For Each doc As Entities.Document In _session.Documents.GetDocumentsInFolder(SubDoc.Id)
            MoveUnderParent(PriDocId, doc)
        Next
    End Sub

    ''' <summary>
    ''' Finds a document by original file name within one folder. It returns Nothing when the
    ''' procedure gives no table or no rows, and otherwise builds a Document from the first row's
    ''' Id.
    ''' </summary>
    Public Function GetDocumentByFileName(OrgFilename As String, FolderId As Guid) As Entities.Document
        Dim parameters(1) As SqlParameter
        parameters(0) = New SqlParameter
        parameters(0).DbType = DbType.String
        parameters(0).ParameterName = "@OrgFilename"
        parameters(0).Value = OrgFilename
        parameters(1) = New SqlParameter
        parameters(1).DbType = DbType.Guid
        parameters(1).ParameterName = "@FolderId"
        parameters(1).Value = FolderId
        Dim data As DataSet = _session.Invoices.ExecuteSp("p_GetDocumentByFileName", parameters)
        If data.Tables.Count = 0 Then Return Nothing
        If data.Tables(0).Rows.Count = 0 Then Return Nothing
        Dim DocId As Guid = data.Tables(0).Rows(0)("Id")
        Return New Entities.Document(DocId, _session)
    End Function

    ''' <summary>
    ''' Empties the whole folder cache, unlike ClearFolderCache, which drops a single entry.
    ''' </summary>
    Public Sub ClearCache()
        CacheList.Clear()
    End Sub
    ''' <summary>
    ''' Moves a folder under a new parent through a stored procedure and leaves CacheList unchanged.
    ''' </summary>
    Public Sub MoveFolder(Folder As Entities.TreeItem, NewParentId As Guid)
        Dim parameters(1) As SqlParameter
        parameters(0) = New SqlParameter
        parameters(0).DbType = DbType.Guid
        parameters(0).ParameterName = "@FolderId"
        parameters(0).Value = Folder.Id
        parameters(1) = New SqlParameter
        parameters(1).DbType = DbType.Guid
        parameters(1).ParameterName = "@NewParentId"
        parameters(1).Value = NewParentId
        _session.Invoices.ExecuteSp("p_TreeItems_MoveFolder", parameters)
    End Sub

    Public Function CheckOut(Doc As Entities.Document) As String
        If _session.AccessControl.Permissions.GetPermission("BOARDCHECKINOUT").Execute = False Then Return ""
        Try
            If Doc.IsCheckedOut Then Return ""
            Dim TargetFolderName As String = _session.Invoices.CacheFolder & "\CheckOut\" & Doc.Id.ToString

            Directory.CreateDirectory(TargetFolderName)
            ' EnsureDownload must run first because the copy reads LocalReadonlyFilePath. The copy
            ' overwrites any earlier checkout file of the same name.
            EnsureDownload(Doc)
            File.Copy(Doc.LocalReadonlyFilePath, TargetFolderName & "\" & Doc.OrgFilename, True)
            Dim i As New FileInfo(TargetFolderName & "\" & Doc.OrgFilename)
            ' The cached copy is read-only, so the checkout copy is set to Normal to let the user
            ' edit and save it.
            i.Attributes = FileAttributes.Normal
            Dim p(2) As SqlParameter
            p(0) = New SqlParameter
            p(0).DbType = DbType.Guid
            p(0).ParameterName = "@DocId"
            p(0).Value = Doc.Id

            p(1) = New SqlParameter
            p(1).DbType = DbType.String
            p(1).ParameterName = "@Login"
            ' The login is stored upper-cased, and CheckIn, CancelCheckout and OpenDocument
            ' compare against the upper-cased login, so both sides must stay upper-cased.
            p(1).Value = _session.Users.CurrentUser.UserLogin.ToUpper

            p(2) = New SqlParameter
            p(2).DbType = DbType.String
            p(2).ParameterName = "@CheckOutPath"
            p(2).Value = TargetFolderName & "\" & Doc.OrgFilename
            ' Records the owner and the path in the database; CheckIn later reads this path back
            ' as CheckoutPath.
            _session.Invoices.ExecuteSp("p_DocumentCheckout", p)
            Doc.CheckOutUser = _session.Users.CurrentUser.UserLogin.ToUpper
            Doc.CheckOutDate = Now
            Return TargetFolderName
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Releases the checkout through the same check-in procedure but uploads nothing, so edits made
    ''' in the checkout copy are not stored. Only the user who holds the checkout can cancel; calls
    ''' from anyone else do nothing and give no notice.
    ''' </summary>
    Public Sub CancelCheckout(Doc As Entities.Document)
        If _session.AccessControl.Permissions.GetPermission("BOARDCHECKINOUT").Execute = False Then Return
        If Doc.CheckOutUser.Equals(_session.Users.CurrentUser.UserLogin.ToUpper) Then

            Dim p(0) As SqlParameter
            p(0) = New SqlParameter
            p(0).DbType = DbType.Guid
            p(0).ParameterName = "@DocId"
            p(0).Value = Doc.Id
            _session.Invoices.ExecuteSp("p_DocumentCheckIn", p)
            Doc.CheckOutUser = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Only the holder of the checkout can check in. If the checkout file still exists, the
    ''' checkout is released in the database and the file is uploaded into the document's folder,
    ''' where its matching name makes it a new version; the checkout directory is then wiped. If the
    ''' file is missing, the user gets a translated message and the checkout stays.
    ''' </summary>
    Public Sub CheckIn(Doc As Entities.Document)
        If _session.AccessControl.Permissions.GetPermission("BOARDCHECKINOUT").Execute = False Then Return
        If Doc.CheckOutUser.Equals(_session.Users.CurrentUser.UserLogin.ToUpper) Then
            If File.Exists(Doc.CheckoutPath) Then
                Dim p(0) As SqlParameter
                p(0) = New SqlParameter
                p(0).DbType = DbType.Guid
                p(0).ParameterName = "@DocId"
                p(0).Value = Doc.Id
                ' The check-in procedure runs before UploadFiles, which reports a matching
                ' document whose IsCheckedOut is true as IsCheckedOut instead of creating a new
                ' version.
                _session.Invoices.ExecuteSp("p_DocumentCheckIn", p)
                Dim fn(0) As String
                fn(0) = Doc.CheckoutPath
                UploadFiles(fn, Doc.ParentFolderId)
                'Wipe checkin Directory 
                Try
                    ' Cleanup failures are ignored, because the new version is already stored at
                    ' this point.
                    Dim fz As New FileInfo(Doc.CheckoutPath)
                    Dim dir As String = fz.Directory.FullName
                    _session.Invoices.WipeDirectory(dir)
                    System.IO.Directory.Delete(dir)
                Catch ex As Exception

                End Try
                Doc.CheckOutUser = String.Empty
            Else
                RaiseEvent ShowMessage(_session.Translate.GetText("CHECKIN_ERR_FILENOTFOUND", Doc.CheckoutPath))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Requires the BOARDOPENFILE execute permission. After EnsureDownload, the checkout holder
    ''' opens the editable checkout copy when it exists and the read-only cached copy otherwise. Any
    ''' other user gets the read-only copy, or a FILE_NOT_FOUND message when the download did not
    ''' produce it.
    ''' </summary>
    Public Sub OpenDocument(d As Entities.Document)
        Try
            If _session.AccessControl.Permissions.GetPermission("BOARDOPENFILE").Execute = False Then Return
            EnsureDownload(d)
            Dim P As Process = Nothing
            If d.CheckOutUser = _session.Users.CurrentUser.UserLogin.ToUpper Then
                If File.Exists(d.CheckoutPath) Then
                    P = Process.Start(d.CheckoutPath)
                Else
                    P = Process.Start(d.LocalReadonlyFilePath)
                End If

            Else
                If Not File.Exists(d.LocalReadonlyFilePath) Then
                    RaiseEvent ShowMessage(_session.Translate.GetText("FILE_NOT_FOUND") & vbCrLf & d.OrgFilename)
                Else
                    P = Process.Start(d.LocalReadonlyFilePath)

                End If
            End If
            If Not P Is Nothing Then
                ' A Processtimer is built from the started process and the document; it is not
                ' kept in a variable here.
                Dim T As New Entities.Processtimer(P, d, _session)
            End If

            Dim TargetFolderName As String = String.Empty
            If d.ParentFolderId <> Guid.Empty Then
                Try
                    Dim ti As Entities.TreeItem = _session.TreeItems.GetItem(d.ParentFolderId)
                    TargetFolderName = ti.Path
                Catch ex As Exception

                End Try
            End If
        Catch win32 As System.ComponentModel.Win32Exception
            ' Win32 error 1155 from Process.Start means no program is associated with the file's
            ' extension, so it becomes a translated message instead of an exception report.
            If win32.NativeErrorCode = 1155 Then
                RaiseEvent ShowMessage(_session.Translate.GetText("NO_FILE_ASSOCIATION"))
            Else
                _session.Exceptions.Report("Syveza.Documents.Opendocument(win32Exception:" & win32.GetType.ToString & "):" & win32.Message, win32)
            End If
        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Documents.Opendocument():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the document's file from the FTP archive straight into memory, bypassing the local
    ''' cache, and returns it as a MemoryStream. The first call per instance copies the configured
    ''' FTP method into the per-computer FTPConnectionMode setting.
    ''' </summary>
    Public Function GetFileAsStream(d As Entities.Document) As IO.Stream
        Dim myFileBytes() As Byte
        If Not _HasPerformedFTPTest Then
            If _session.Configuration.GetFTPMethod = FTPConnectionMethod.Passive Then
                FTPConnectionMode = FTPConnectionMethod.Passive
            Else
                FTPConnectionMode = FTPConnectionMethod.Active
            End If
            _HasPerformedFTPTest = True
        End If
        ' The transfer runs inside the session's FTP measurement wrapper. Any failure after
        ' Connect closes the connection with QuitImmediately, whose own errors are ignored, and
        ' then rethrows.
        _session.Performance.MeasureFTP(Sub()
                                            Dim Ftp As New EnterpriseDT.Net.Ftp.FTPClient

                                            If Me.FTPConnectionMode = FTPConnectionMethod.Active Then
                                                Ftp.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
                                            Else
                                                Ftp.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
                                            End If
                                            Ftp.RemoteHost = _session.Configuration.GetKeyValue("FTPAddress")
                                            Ftp.Connect()
                                            Try
                                                Ftp.Login(_session.Configuration.BaseFolderUsername, _session.Configuration.BaseFolderPassword)
                                                Ftp.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY
                                                ' Remote files live under BASESUBFOLDER when it is
                                                ' configured and under "archive" otherwise.
                                                If _session.Configuration.GetKeyValue("BASESUBFOLDER").Trim <> "" Then
                                                    Ftp.ChDir(_session.Configuration.GetKeyValue("BASESUBFOLDER"))
                                                Else
                                                    Ftp.ChDir("archive")
                                                End If
                                                myFileBytes = Ftp.Get(d.Filename)

                                                Ftp.Quit()
                                            Catch
                                                Try
                                                    Ftp.QuitImmediately()
                                                Catch
                                                End Try
                                                Throw
                                            End Try
                                        End Sub, "GetFileAsStream (4cc3b3906705eb4390984665b66f3b0a)")
        Dim TargetFolderName As String = String.Empty
        If d.ParentFolderId <> Guid.Empty Then
            Try
                Dim ti As Entities.TreeItem = _session.TreeItems.GetItem(d.ParentFolderId)
                TargetFolderName = ti.Path
            Catch ex As Exception

            End Try
        End If
        ' myFileBytes is filled inside the lambda above, and the MemoryStream wraps that byte
        ' array starting at position zero.
        Return New System.IO.MemoryStream(myFileBytes)
    End Function

    ''' <summary>
    ''' Makes sure the document's file exists at LocalReadonlyFilePath. It creates the per-document
    ''' cache folder and lets the company cache supply the file; only when the file is still missing
    ''' does it download through the route FTPEngine selects. The document is then added to the
    ''' company cache. FTP reply 550 is swallowed silently and other errors are reported, not
    ''' thrown, so callers must check for the file themselves.
    ''' </summary>
    Public Sub EnsureDownload(d As Entities.Document)
        Try
            _session.Logging.Trace("Start EnsureDownload", "Documents", "EnsureDownload", Now)
            ' CreateDirectory returns without error when the folder already exists, so repeated
            ' calls need no existence check.
            System.IO.Directory.CreateDirectory(_session.Invoices.CacheFolder & "\" & d.Id.ToString)
            _session.CompanyCache.GetDocumentFromCache(d)
            _session.Logging.Trace("Validating if in localCache", "Documents", "EnsureDownload", Now)
            If Not File.Exists(d.LocalReadonlyFilePath) Then
                _session.Logging.Trace("Not in localCache start downloading", "Documents", "EnsureDownload", Now)
                Select Case Me.FTPEngine

                    Case FTPEngineType.EnterpriseDT
                        Dim Ftp As New EnterpriseDT.Net.Ftp.FTPClient
                        If Not _HasPerformedFTPTest Then
                            _session.Logging.Trace("Testing for ConnectionMode", "Documents", "EnsureDownload", Now)
                            If _session.Configuration.GetFTPMethod = FTPConnectionMethod.Passive Then
                                FTPConnectionMode = FTPConnectionMethod.Passive
                            Else
                                FTPConnectionMode = FTPConnectionMethod.Active
                            End If
                            _HasPerformedFTPTest = True
                        End If

                        If Me.FTPConnectionMode = FTPConnectionMethod.Active Then
                            Ftp.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
                        Else
                            Ftp.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
                        End If
                        _session.Logging.Trace("ConnectionMode set to " & Me.FTPConnectionMode.ToString, "Documents", "EnsureDownload", Now)
                        Ftp.RemoteHost = _session.Configuration.GetKeyValue("FTPAddress")
                        Dim _wait As Boolean = True
                        Dim _count As Integer = 0
                        ' Makes up to three connection attempts. For example, two failures and
                        ' then a success leave _count at 2 and _wait False, so the download goes
                        ' on; three failures make _count 3 and raise the exception below.
                        While _wait And _count < 3
                            Try
                                Ftp.Connect()
                                _wait = False
                            Catch

                                _count += 1
                            End Try
                        End While
                        If _count = 3 Then
                            Throw New Exception("Not able to connect to FTP server i 3 retries")
                        End If

                        Try
                            _session.Logging.Trace("Connected to FTPserver ", "Documents", "EnsureDownload", Now)
                            Ftp.Login(_session.Configuration.BaseFolderUsername, _session.Configuration.BaseFolderPassword)
                            _session.Logging.Trace("Logged In" & Me.FTPConnectionMode.ToString, "Documents", "EnsureDownload", Now)
                            Ftp.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY
                            If _session.Configuration.GetKeyValue("BASESUBFOLDER").Trim <> "" Then
                                Ftp.ChDir(_session.Configuration.GetKeyValue("BASESUBFOLDER"))
                            Else
                                Ftp.ChDir("archive")
                            End If
                            _session.Logging.Trace("Start getting file", "Documents", "EnsureDownload", Now)

                            ' Leading backslashes are trimmed from the stored file name before it
                            ' is used as the remote name in the current directory.
                            Ftp.Get(d.LocalReadonlyFilePath, d.Filename.TrimStart("\\".ToCharArray))
                            _session.Logging.Trace("Finished getting file", "Documents", "EnsureDownload", Now)
                            Ftp.Quit()
                        Catch
                            Try
                                Ftp.QuitImmediately()
                            Catch
                            End Try
                            Throw
                        End Try
                        Dim FI As New FileInfo(d.LocalReadonlyFilePath)
                        ' The downloaded copy is marked read-only so that edits go through
                        ' CheckOut; CleanCache and CheckOut clear this attribute again.
                        FI.Attributes = FileAttributes.ReadOnly
                    Case FTPEngineType.MyComputerNetwork
                        ' This route fetches BaseFolder plus "archive/" plus the file name using
                        ' the configured credentials.
                        Dim S As String = _session.Configuration.BaseFolder + "archive/" + d.Filename
                        My.Computer.Network.DownloadFile(S, d.LocalReadonlyFilePath, _session.Configuration.BaseFolderUsername, _session.Configuration.BaseFolderPassword)
                        Dim FI As New FileInfo(d.LocalReadonlyFilePath)
                        FI.Attributes = FileAttributes.ReadOnly

                    Case FTPEngineType.ApiDownLoad
                        ' The API route writes the returned bytes as they are. When the API
                        ' returns Nothing no file is written, and unlike the other routes the file
                        ' is not marked read-only.
                        Dim bytes As Byte() = SharedSession.Session.ApiClient.GetDocumentFileData(d.Id)
                        If Not bytes Is Nothing Then
                            File.WriteAllBytes(d.LocalReadonlyFilePath, bytes)
                        End If
                End Select

            End If
            _session.Logging.Trace("Adding file to Cache", "Documents", "EnsureDownload", Now)
            ' Runs whether the file was already present, was just downloaded, or was not produced
            ' by the API route.
            _session.CompanyCache.AddDocumentToCache(d)
            _session.Logging.Trace("file added to Cache", "Documents", "EnsureDownload", Now)
        Catch ex As EnterpriseDT.Net.Ftp.FTPException When CType(ex, EnterpriseDT.Net.Ftp.FileTransferException).ReplyCode = 550

        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Documents.EnsureDownload(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as EnsureDownload but makes a single connection attempt, wraps the
    ''' FTP transfer in the session's FTP measurement, and has no API route, so the ApiDownLoad
    ''' engine downloads nothing here.
    ''' </summary>
    Public Sub EnsureDownloadOld(d As Entities.Document)
        Try
            _session.Logging.Trace("Start EnsureDownload", "Documents", "EnsureDownload", Now)
            System.IO.Directory.CreateDirectory(_session.Invoices.CacheFolder & "\" & d.Id.ToString)
            _session.CompanyCache.GetDocumentFromCache(d)
            _session.Logging.Trace("Validating if in localCache", "Documents", "EnsureDownload", Now)
            If Not File.Exists(d.LocalReadonlyFilePath) Then
                _session.Logging.Trace("Not in localCache start downloading", "Documents", "EnsureDownload", Now)
                Select Case Me.FTPEngine

                    Case FTPEngineType.EnterpriseDT
                        _session.Performance.MeasureFTP(Sub()
                                                            Dim Ftp As New EnterpriseDT.Net.Ftp.FTPClient
                                                            If Not _HasPerformedFTPTest Then
                                                                _session.Logging.Trace("Testing for ConnectionMode", "Documents", "EnsureDownload", Now)
                                                                If _session.Configuration.GetFTPMethod = FTPConnectionMethod.Passive Then
                                                                    FTPConnectionMode = FTPConnectionMethod.Passive
                                                                Else
                                                                    FTPConnectionMode = FTPConnectionMethod.Active
                                                                End If
                                                                _HasPerformedFTPTest = True
                                                            End If

                                                            If Me.FTPConnectionMode = FTPConnectionMethod.Active Then
                                                                Ftp.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
                                                            Else
                                                                Ftp.ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
                                                            End If
                                                            _session.Logging.Trace("ConnectionMode set to " & Me.FTPConnectionMode.ToString, "Documents", "EnsureDownload", Now)
                                                            Ftp.RemoteHost = _session.Configuration.GetKeyValue("FTPAddress")
                                                            Ftp.Connect()
                                                            Try
                                                                _session.Logging.Trace("Connected to FTPserver ", "Documents", "EnsureDownload", Now)
                                                                Ftp.Login(_session.Configuration.BaseFolderUsername, _session.Configuration.BaseFolderPassword)
                                                                _session.Logging.Trace("Logged In" & Me.FTPConnectionMode.ToString, "Documents", "EnsureDownload", Now)
                                                                Ftp.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY
                                                                If _session.Configuration.GetKeyValue("BASESUBFOLDER").Trim <> "" Then
                                                                    Ftp.ChDir(_session.Configuration.GetKeyValue("BASESUBFOLDER"))
                                                                Else
                                                                    Ftp.ChDir("archive")
                                                                End If
                                                                _session.Logging.Trace("Start getting file", "Documents", "EnsureDownload", Now)

                                                                Ftp.Get(d.LocalReadonlyFilePath, d.Filename.TrimStart("\\".ToCharArray))
                                                                _session.Logging.Trace("Finished getting file", "Documents", "EnsureDownload", Now)
                                                                Ftp.Quit()
                                                            Catch
                                                                Try
                                                                    Ftp.QuitImmediately()
                                                                Catch
                                                                End Try
                                                                Throw
                                                            End Try
                                                        End Sub, "EnsureDownload (49360310d8becd4fadbfd714712f61c9)")
                        Dim FI As New FileInfo(d.LocalReadonlyFilePath)
                        FI.Attributes = FileAttributes.ReadOnly
                        'Mark file as readonly
                    Case FTPEngineType.MyComputerNetwork
                        Dim S As String = _session.Configuration.BaseFolder + "archive/" + d.Filename
                        My.Computer.Network.DownloadFile(S, d.LocalReadonlyFilePath, _session.Configuration.BaseFolderUsername, _session.Configuration.BaseFolderPassword)
                        Dim FI As New FileInfo(d.LocalReadonlyFilePath)
                        FI.Attributes = FileAttributes.ReadOnly
                End Select

            End If
            _session.Logging.Trace("Adding file to Cache", "Documents", "EnsureDownload", Now)
            _session.CompanyCache.AddDocumentToCache(d)
            _session.Logging.Trace("file added to Cache", "Documents", "EnsureDownload", Now)
        Catch ex As EnterpriseDT.Net.Ftp.FTPException When CType(ex, EnterpriseDT.Net.Ftp.FileTransferException).ReplyCode = 550

        Catch ex As Exception
            _session.Exceptions.Report("Syveza.Documents.EnsureDownload(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tests one connection mode end to end. It writes a known text to a uniquely named local file,
    ''' uploads it into "archive" under another unique name, downloads it to a third local name and
    ''' compares the trimmed text. Any failure, whether in connect, login, transfer or compare,
    ''' yields False, and the saved mode setting is not changed.
    ''' </summary>
    Public Function TestFTPConnection(Active As Boolean, LocalTempFolder As String) As Boolean
        Try
            Dim ConnectMode As EnterpriseDT.Net.Ftp.FTPConnectMode
            If Active = True Then
                ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.ACTIVE
            Else
                ConnectMode = EnterpriseDT.Net.Ftp.FTPConnectMode.PASV
            End If
            Dim TestFileNameUpload As String = LocalTempFolder & "\" & Guid.NewGuid.ToString & ".tmp"
            File.WriteAllText(TestFileNameUpload, "THIS IS A TEST FILE - THIS CAN SAFELY BE DELETED")
            Dim TestFileNameDownload As String = LocalTempFolder & "\" & Guid.NewGuid.ToString & ".tmp"
            _session.Performance.MeasureFTP(Sub()
                                                Dim Ftp As New EnterpriseDT.Net.Ftp.FTPClient
                                                Dim TestFilName As String = Guid.NewGuid.ToString & ".tmp"
                                                ' The connect mode is applied before Connect and
                                                ' again after login.
                                                Ftp.ConnectMode = ConnectMode
                                                Ftp.RemoteHost = _session.Configuration.GetKeyValue("FTPAddress")
                                                Ftp.Connect()
                                                Try
                                                    Ftp.Login(_session.Configuration.BaseFolderUsername, _session.Configuration.BaseFolderPassword)
                                                    Ftp.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.BINARY
                                                    Ftp.ConnectMode = ConnectMode
                                                    Ftp.ChDir("archive")
                                                    Ftp.Put(TestFileNameUpload, TestFilName)
                                                    Ftp.Get(TestFileNameDownload, TestFilName)
                                                    Ftp.Quit()
                                                Catch
                                                    Try
                                                        Ftp.QuitImmediately()
                                                    Catch
                                                    End Try
                                                    Throw
                                                End Try
                                            End Sub, "TestFTPConnection (a9a3dd9f25653f4ba4f4c67b963e3be1)")
            If File.ReadAllText(TestFileNameDownload).Trim = "THIS IS A TEST FILE - THIS CAN SAFELY BE DELETED" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Deletes the document record through the stored procedure. On failure it logs at fatal level
    ''' and rethrows, so True only means the call returned.
    ''' </summary>
    Public Function RemoveDocument(ByVal Id As Guid) As Boolean
        Try
            Dim params(0) As SqlParameter
            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = Id
            _session.Invoices.ExecuteSp("p_RemoveDocument", params)
        Catch ex As Exception
            _session.Logging.Fatal("Failed to delete file with ID: " & Id.ToString, "Documents", "RemoveDocument", ex)
            Throw
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Renames the document in the database first, then moves the cached local file to the new name
    ''' in the same directory. A failed local move is ignored and leaves the cached file under its
    ''' old name; database errors are logged and rethrown.
    ''' </summary>
    Public Function ChangeFilename(doc As Entities.Document, Filename As String) As Boolean
        Try
            Dim params(1) As SqlParameter
            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = doc.Id
            params(1) = New SqlParameter
            params(1).DbType = DbType.String
            params(1).ParameterName = "@Filename"
            params(1).Value = Filename
            _session.Invoices.ExecuteSp("p_EditDocument", params)
            If File.Exists(doc.LocalReadonlyFilePath) Then
                Try
                    File.Move(doc.LocalReadonlyFilePath, String.Format("{0}\{1}", doc.LocateReadonlyDirectory, Filename))
                Catch

                End Try
            End If

        Catch ex As Exception
            _session.Logging.Fatal("Failed to update file with ID: " & doc.Id.ToString, "Documents", "ChangeFilename", ex)
            Throw
        End Try
        Return True
    End Function
#End Region
#Region "Privates"
    ''' <summary>
    ''' The session passed to the constructor; every member reaches configuration, database access
    ''' and the related services through it.
    ''' </summary>
    Private _session As Session
#End Region
End Class
