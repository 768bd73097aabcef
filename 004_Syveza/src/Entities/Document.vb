' Represents one archived document file, loaded from the p_GetDocument stored procedure through
' the session's Invoices object at construction and again on RefreshData. Checkout fields are
' reloaded separately on every IsCheckedOut read, and the note count is fetched lazily once. Save
' writes back only the folder, version and board-flow placement, through p_SetDocumentFolder. Path
' properties combine the session's configuration base folder or the Invoices cache folder with the
' document id and file names, so they depend on those session values being set. Save and page-view
' failures are reported through the session, while load failures are rethrown.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Data.SqlClient

Namespace Entities
  Public Class Document
    Private _Id As Guid = Guid.Empty
    Private _ItemId As Guid = Guid.Empty
    Private _Created As Date
    Private _Filename As String = String.Empty
    Private _OcrDone As Boolean = False
    Private _ParentFolderId As Guid = Guid.Empty
    Private _Orgfilename As String = String.Empty
    Private _Displayname As String = String.Empty
    ''' <summary>
    ''' -1 means the count has not been fetched yet; NoteCount replaces it on first read.
    ''' </summary>
    Private _NoteCount As Integer = -1
    Private _Version As Integer = 0
    Private _Tag As Object = Nothing
    Private _Uploader As String = String.Empty
    Private _CheckOutDate As Date
    Private _CheckOutUser As String = String.Empty
    Private _CheckOutPath As String = String.Empty
    Private _BoardFlowId As Guid = Guid.Empty
    Private _session As Session
    ''' <summary>
    ''' Set only when the loaded result contains a non-null Rotation column; otherwise it stays at 0
    ''' or keeps its last value.
    ''' </summary>
    Private _Rotation As Integer = 0

    ' Constructor
    Sub New(ByVal DocumentId As Guid, ByRef session As Session)
      _session = session
      LoadData(DocumentId)
    End Sub

    ''' <summary>
    ''' Records one page view for the current user against this document. Page is sent as a 16-bit
    ''' integer and Duration as a decimal. Any failure, including a missing current user, is
    ''' reported through the session and not thrown.
    ''' </summary>
    Public Sub logPageView(ByVal Page As Integer, Duration As Double)
      Try
        Dim parms As List(Of QueryParameter) = New List(Of QueryParameter)
        parms.Add(New QueryParameter("@UserId", DbType.Guid, _session.Users.CurrentUser.Id))
        parms.Add(New QueryParameter("@documentid", DbType.Guid, _Id))
        parms.Add(New QueryParameter("@page", DbType.Int16, Page))
        parms.Add(New QueryParameter("@duration", DbType.Decimal, Duration))
        _session.Invoices.ExecuteSp("p_PageView_Add", parms)
      Catch ex As Exception
        _session.Exceptions.Report("LogPageView():" & ex.Message, ex)
      End Try
    End Sub

    ''' <summary>
    ''' Copies the first row of the procedure's first table into the fields. If no row comes back,
    ''' every field keeps its current value: a new object keeps Guid.Empty as Id, and RefreshData
    ''' leaves the old data in place. Nullable columns get fixed fallbacks (empty string,
    ''' Guid.Empty, default Date, version 1). The id, itemid, created, filename and ocrdone columns
    ''' are cast directly and throw if null.
    ''' </summary>
    Private Sub LoadData(ByVal DocumentId As Guid)
      Try
        Dim Params(0) As SqlClient.SqlParameter
        Params(0) = New SqlClient.SqlParameter
        With Params(0)
          .DbType = DbType.Guid
          .ParameterName = "@Id"
          .Value = DocumentId
        End With

        ' Execute stored procedure
        Dim dSet As DataSet
        dSet = _session.Invoices.ExecuteSp("p_GetDocument", Params)

        If dSet IsNot Nothing Then
          If dSet.Tables.Count > 0 Then
            If dSet.Tables(0).Rows.Count > 0 Then
              With dSet.Tables(0).Rows(0)
                _Id = DirectCast(.Item("id"), Guid)
                _ItemId = DirectCast(.Item("itemid"), Guid)
                _Created = CDate(.Item("created"))
                _Filename = .Item("filename").ToString
                _OcrDone = CBool(.Item("ocrdone"))

                If Not .Item("OrgFilename").Equals(DBNull.Value) Then
                  _Orgfilename = .Item("OrgFilename").ToString
                Else
                  _Orgfilename = String.Empty
                End If

                ' A null version counts as 1, not 0, so a document stored without a version is
                ' treated as the first version.
                If Not .Item("Docversion").Equals(DBNull.Value) Then
                  _Version = CInt(.Item("Docversion"))
                Else
                  _Version = 1
                End If

                If Not .Item("uploader").Equals(DBNull.Value) Then
                  _Uploader = .Item("uploader").ToString
                Else
                  _Uploader = String.Empty
                End If

                If Not .Item("CheckOutDate").Equals(DBNull.Value) Then
                  _CheckOutDate = CDate(.Item("CheckOutDate"))
                Else
                  _CheckOutDate = Nothing
                End If

                If Not .Item("CheckOutUser").Equals(DBNull.Value) Then
                  _CheckOutUser = .Item("CheckOutUser").ToString
                Else
                  _CheckOutUser = String.Empty
                End If

                If Not .Item("CheckOutPath").Equals(DBNull.Value) Then
                  _CheckOutPath = .Item("CheckOutPath").ToString
                Else
                  _CheckOutPath = String.Empty
                End If

                If Not .Item("ParentFolderId").Equals(DBNull.Value) Then
                  _ParentFolderId = DirectCast(.Item("ParentFolderId"), Guid)
                Else
                  _ParentFolderId = Guid.Empty
                End If

                If Not .Item("BoardFlowId").Equals(DBNull.Value) Then
                  _BoardFlowId = DirectCast(.Item("BoardFlowId"), Guid)
                Else
                  _BoardFlowId = Guid.Empty
                End If

                ' The column is checked before it is read because not every result carries it.
                ' When it is absent or null, _Rotation is left unchanged rather than reset, unlike
                ' the other fields.
                If .Table.Columns.Contains("Rotation") Then
                  If Not .Item("Rotation").Equals(DBNull.Value) Then
                    _Rotation = CInt(.Item("Rotation"))
                  End If
                End If

              End With
            End If
          End If
        End If
      Catch ex As Exception
        ' The caught exception is replaced by a new one that carries only the prefixed message. As
        ' a result, the constructor fails instead of returning an object.
        Throw New System.Exception("Syveza.Entities.Document.New():" & ex.Message)
      End Try
    End Sub

    ' Make sure read only copy of a file exists in cache and up to date
    Public Sub EnsureDownload()
      _session.Documents.EnsureDownload(Me)
    End Sub

    Public Property Rotation() As Integer
      Get
        Return _Rotation
      End Get
      Set(ByVal value As Integer)
        _Rotation = value
      End Set
    End Property

    ''' <summary>
    ''' Cache directory for this document, named by its id under the Invoices cache folder;
    ''' LocalReadonlyFilePath places the file inside it.
    ''' </summary>
    Public ReadOnly Property LocateReadonlyDirectory() As String
      Get
        Return _session.Invoices.CacheFolder & "\" & Id.ToString
      End Get
    End Property

    ''' <summary>
    ''' True when the document has no parent folder, or when the session's TreeItems still resolves
    ''' that folder. A parent id that no longer resolves gives False.
    ''' </summary>
    Public ReadOnly Property IsLatestVersion() As Boolean
      Get
        If _ParentFolderId = Guid.Empty Then Return True
        If _session.TreeItems.GetItem(_ParentFolderId) Is Nothing Then Return False
        Return True
      End Get
    End Property

    ' Reload document data
    Public Sub RefreshData()
      LoadData(_Id)
    End Sub

    Public Property BoardFlowId() As Guid
      Get
        Return _BoardFlowId
      End Get
      Set(ByVal Value As Guid)
        _BoardFlowId = Value
      End Set
    End Property

    Public Property CheckoutPath() As String
      Get
        Return _CheckOutPath
      End Get
      Set(ByVal Value As String)
        _CheckOutPath = Value
      End Set
    End Property

    Public ReadOnly Property IsCheckedOut() As Boolean
      Get
        ' Every read reloads the checkout state from the database. That costs a query each time;
        ' the other loaded fields are left as they are.
        RefreshCheckOut()
        If Not _CheckOutUser = "" Then Return True
        Return False
      End Get
    End Property

    ''' <summary>
    ''' Runs the same p_GetDocument query as LoadData but copies back only the three checkout
    ''' fields. A missing or empty result returns early and keeps the previous checkout values. A
    ''' null date becomes the default Date value.
    ''' </summary>
    Private Sub RefreshCheckOut()
      Dim Params(0) As SqlClient.SqlParameter
      Params(0) = New SqlClient.SqlParameter
      With Params(0)
        .DbType = DbType.Guid
        .ParameterName = "@Id"
        .Value = _Id
      End With
      Dim dSet As DataSet = _session.Invoices.ExecuteSp("p_GetDocument", Params)
      If dSet Is Nothing OrElse dSet.Tables.Count = 0 OrElse dSet.Tables(0).Rows.Count = 0 Then Return
      With dSet.Tables(0).Rows(0)
        _CheckOutUser = If(.Item("CheckOutUser").Equals(DBNull.Value), String.Empty, .Item("CheckOutUser").ToString)
        _CheckOutPath = If(.Item("CheckOutPath").Equals(DBNull.Value), String.Empty, .Item("CheckOutPath").ToString)
        _CheckOutDate = If(.Item("CheckOutDate").Equals(DBNull.Value), Nothing, CDate(.Item("CheckOutDate")))
      End With
    End Sub

    Public Property CheckOutDate() As Date
      Get
        Return _CheckOutDate
      End Get
      Set(ByVal Value As Date)
        _CheckOutDate = Value
      End Set
    End Property

    Public Property CheckOutUser() As String
      Get
        Return _CheckOutUser
      End Get
      Set(ByVal Value As String)
        _CheckOutUser = Value
      End Set
    End Property

    ''' <summary>
    ''' Cuts at the last dot, so 'scan.v2.pdf' gives 'scan.v2'. For a name with no dot, LastIndexOf
    ''' returns -1 and Substring throws.
    ''' </summary>
    Public ReadOnly Property FilenameNoExtension() As String
      Get
        Return Filename.Substring(0, Filename.LastIndexOf("."))
      End Get
    End Property

    ''' <summary>
    ''' Returns the text after the last dot of OrgFilename, lower-cased and without the dot, so
    ''' 'Report.PDF' gives 'pdf'. A name with no dot returns the whole name lower-cased, and an
    ''' empty name returns an empty string.
    ''' </summary>
    Public ReadOnly Property OriginalExtension() As String
      Get
        Dim fns() As String = OrgFilename.Split("."c)
        Return fns(UBound(fns)).ToString.ToLower
      End Get
    End Property

    Public ReadOnly Property Uploader() As String
      Get
        Return _Uploader
      End Get
    End Property

    Public Property Tag() As Object
      Get
        Return _Tag
      End Get
      Set(ByVal Value As Object)
        _Tag = Value
      End Set
    End Property

    Public Property Version As Integer
      Get
        Return _Version
      End Get
      Set(value As Integer)
        _Version = value
      End Set
    End Property

    ''' <summary>
    ''' Fetched once through the session's Notes object and then cached. A failed fetch caches 0, so
    ''' it is not retried. The cached value is never refreshed by this object.
    ''' </summary>
    Public ReadOnly Property NoteCount() As Integer
      Get
        If _NoteCount = -1 Then
          Try
            _NoteCount = _session.Notes.GetNoteCount(_Id)
          Catch
            _NoteCount = 0
          End Try
        End If
        Return _NoteCount
      End Get
    End Property

#Region "Folder management"
    ''' <summary>
    ''' Sends the current id, parent folder, version and board flow to p_SetDocumentFolder, always
    ''' with board flow status 0. Other fields, such as checkout data or Rotation, are not written.
    ''' Errors are reported through the session, and the method returns normally either way.
    ''' </summary>
    Public Sub Save()
      Try
        ' Execute stored procedure to move file and update parent folder id
        Dim Params(4) As SqlClient.SqlParameter
        Params(0) = New SqlClient.SqlParameter
        With Params(0)
          .DbType = DbType.Guid
          .ParameterName = "@DocumentId"
          .Value = _Id
        End With
        Params(1) = New SqlClient.SqlParameter
        With Params(1)
          .DbType = DbType.Guid
          .ParameterName = "@FolderId"
          .Value = _ParentFolderId
        End With
        Params(2) = New SqlClient.SqlParameter
        With Params(2)
          .DbType = DbType.Int32
          .ParameterName = "@Version"
          .Value = _Version
        End With
        Params(3) = New SqlClient.SqlParameter
        With Params(3)
          .DbType = DbType.Guid
          .ParameterName = "@BoardFlowId"
          .Value = _BoardFlowId
        End With
        Params(4) = New SqlClient.SqlParameter
        With Params(4)
          .DbType = DbType.Int32
          .ParameterName = "@BoardFlowStatus"
          .Value = 0
        End With
        _session.Invoices.ExecuteSp("p_SetDocumentFolder", Params)

      Catch ex As Exception
        _session.Exceptions.Report("Entities.Document.Save():" & ex.Message, ex)
      End Try
    End Sub

    Public Property OrgFilename() As String
      Get
        Return _Orgfilename
      End Get
      Set(ByVal Value As String)
        _Orgfilename = Value
      End Set
    End Property

    Public ReadOnly Property Displayname() As String
      Get
        ' Falls back to OrgFilename when _Displayname is Nothing or empty.
        Return If(String.IsNullOrEmpty(_Displayname), OrgFilename, _Displayname)
      End Get
    End Property

    Public Property ParentFolderId() As Guid
      Get
        Return _ParentFolderId
      End Get
      Set(ByVal Value As Guid)
        _ParentFolderId = Value
      End Set
    End Property
#End Region

    Public ReadOnly Property OcrDone() As Boolean
      Get
        Return _OcrDone
      End Get
    End Property

    Public ReadOnly Property Id() As Guid
      Get
        Return _Id
      End Get
    End Property

    Public ReadOnly Property Created() As Date
      Get
        Return _Created
      End Get
    End Property

    Public ReadOnly Property ItemId() As Guid
      Get
        Return _ItemId
      End Get
    End Property

    ' Document filename as appears in Archive folder (filename in database)
    Public Property Filename() As String
      Get
        Return _Filename
      End Get
      Set(ByVal Value As String)
        _Filename = Value
      End Set
    End Property

    ' Return path to a stored document file in the Archive folder
    Public ReadOnly Property FilePath() As String
      Get
        ' BaseFolder is joined with no separator added, so it must end with one for the Archive
        ' folder to sit beneath it.
        Return _session.Configuration.BaseFolder & "Archive/" & _Filename
      End Get
    End Property

    ' Return a path to a document with it's original name and in local cache
    Public ReadOnly Property LocalReadonlyFilePath() As String
      Get
        ' Prefers the original name so the cached copy keeps it, and falls back to the archive
        ' filename when the original name is blank or whitespace. For example, with cache folder
        ' 'C:\c', id X and OrgFilename 'a.pdf', the result is 'C:\c\X\a.pdf'.
        If OrgFilename.Trim = "" Then
          Return _session.Invoices.CacheFolder & "\" & Id.ToString & "\" & Filename
        Else
          Return _session.Invoices.CacheFolder & "\" & Id.ToString & "\" & OrgFilename
        End If
      End Get
    End Property

    ' Set this property to true if document was scanned and OCRed.
    ' System should use PDF attachment in this case.
    Public Property ShowConvertedPDF() As Boolean = False

    ' If OCR was done, this returns name of associated PDF file that represents
    ' scan with inserted OCR TEXT
    Public ReadOnly Property PDFAlias() As String
      Get
        ' Built from the id text followed directly by 'c.pdf'; it does not check whether OCR was
        ' done.
        Return Id.ToString & "c.pdf"
      End Get
    End Property

    Public ReadOnly Property FileExtension() As String
      Get
        ' Unlike OriginalExtension, this reads the archive filename, keeps the leading dot and
        ' keeps the original case, so 'a.tar.GZ' gives '.GZ'. A name with no dot gives '.'
        ' followed by the whole name.
        Dim ss() As String = _Filename.Split("."c)
        Return "." & ss(ss.Length - 1)
      End Get
    End Property
  End Class
End Namespace
