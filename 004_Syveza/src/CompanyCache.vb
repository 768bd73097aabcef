''' <summary>
''' ValidationInfo bundles a payment-approval flag, a StringBuilder message and an optional flag,
''' each held in its own backing field. CompanyCache keeps copies of document files in a folder read
''' from the COMPANYCACHE configuration key, one subfolder per document Id. Initialize must run
''' first so the folder path is set. Every later call first goes through the accessibility flag and
''' CheckCacheFolder, which re-tests the folder and raises onCacheFolderStatusChanged. Files are
''' copied into the cache from a document's local read-only path, and back out when that local file
''' is missing.
''' </summary>
Public Class ValidationInfo

    Public Property PaymentAproval As Boolean
        Get
            Return _PaymentApproval
        End Get
        Set(value As Boolean)
            _PaymentApproval = value
        End Set
    End Property
    Private _PaymentApproval As Boolean
    Public Property Message As System.Text.StringBuilder
        Get
            Return _message
        End Get
        Set(value As System.Text.StringBuilder)
            _message = value
        End Set
    End Property
    Private _message As System.Text.StringBuilder
    Public Property IsOptional As Boolean
        Get
            Return _optional
        End Get
        Set(value As Boolean)
            _optional = value
        End Set
    End Property
    Private _optional As Boolean

End Class


Public Class CompanyCache

    ''' <summary>
    ''' Raised by every CheckCacheFolder call with the result of that check, even when the result
    ''' has not changed.
    ''' </summary>
    Public Event onCacheFolderStatusChanged(ByVal AccessAble As Boolean)

    Public Sub ClearCache()
        _IsCacheAccessAble = False
        _CacheFolder = String.Empty
    End Sub

    Public Sub Initialize()
        ' Adding a trailing backslash lets later code build paths by plain concatenation, e.g.
        ' "C:\Cache" becomes "C:\Cache\" and a document file lands at "C:\Cache\<Id>\<Filename>".
        ' An empty or blank value is left empty, so CheckCacheFolder will fail.
        _CacheFolder = _session.Configuration.GetKeyValue("COMPANYCACHE").Trim
        If _CacheFolder <> "" Then
            If Not _CacheFolder.EndsWith("\") Then
                _CacheFolder &= "\"
            End If
        End If
    End Sub

    Public Sub AddDocumentToCache(ByVal d As Syveza.Entities.Document)
        ' The flag is tested before CheckCacheFolder, so once it is False this method returns
        ' without re-checking the folder. Only a direct CheckCacheFolder call or the
        ' CacheFolderAccessAble setter turns it back on.
        If Not _IsCacheAccessAble Then Exit Sub
        If Not CheckCacheFolder() Then Exit Sub

        ' File.Copy is called without overwrite, so this check keeps an existing cached copy from
        ' making the copy throw.
        If Not IsDocumentInCache(d) Then
            If IO.File.Exists(d.LocalReadonlyFilePath) Then
                If Not IO.Directory.Exists(_CacheFolder & d.Id.ToString) Then
                    IO.Directory.CreateDirectory(_CacheFolder & d.Id.ToString)
                End If
                IO.File.Copy(d.LocalReadonlyFilePath, _CacheFolder & d.Id.ToString & "\" & d.Filename)
            End If

        End If
    End Sub

    Public Function GetCacheFilePath(ByVal d As Syveza.Entities.Document) As String
        ' Prefers the original filename over Filename and returns "" when neither exists. It
        ' ignores the accessibility flag, so with an empty folder the path is relative to the Id
        ' alone.
        If IO.File.Exists(_CacheFolder & d.Id.ToString & "\" & d.OrgFilename) Then
            Return (_CacheFolder & d.Id.ToString & "\" & d.OrgFilename)
        ElseIf IO.File.Exists(_CacheFolder & d.Id.ToString & "\" & d.Filename) Then
            Return (_CacheFolder & d.Id.ToString & "\" & d.Filename)
        Else
            Return ""
        End If
    End Function

    Public Sub GetDocumentFromCache(ByVal d As Syveza.Entities.Document)
        If Not _IsCacheAccessAble Then Exit Sub
        If Not CheckCacheFolder() Then Exit Sub
        ' Restores the local read-only file from the cache only when it is missing, using the
        ' cached Filename and never OrgFilename.
        If Not IO.File.Exists(d.LocalReadonlyFilePath) Then
            If IsDocumentInCache(d) Then
                IO.File.Copy(_CacheFolder & d.Id.ToString & "\" & d.Filename, d.LocalReadonlyFilePath)
            End If
        End If
    End Sub

    Public Function IsDocumentInCache(ByVal d As Syveza.Entities.Document) As Boolean
        ' Exit Function leaves the Boolean at its default, so an inaccessible cache reports False.
        If Not _IsCacheAccessAble Then Exit Function
        If Not CheckCacheFolder() Then Exit Function
        Return IO.File.Exists(_CacheFolder & d.Id.ToString & "\" & d.Filename)
    End Function

    Public Property CacheFolderAccessAble As Boolean
        Get
            Return _IsCacheAccessAble
        End Get
        Set(ByVal value As Boolean)
            _IsCacheAccessAble = value
        End Set
    End Property

    ''' <summary>
    ''' Rechecks the folder on every call and sets the accessibility flag to the result, so this is
    ''' the one path that can set the flag to True. Any exception from the directory test counts as
    ''' inaccessible.
    ''' </summary>
    Public Function CheckCacheFolder() As Boolean
        Try
            If _CacheFolder.Trim = "" Then
                _IsCacheAccessAble = False
                RaiseEvent onCacheFolderStatusChanged(False)
                Return False
            Else
                If Not IO.Directory.Exists(_CacheFolder) Then
                    _IsCacheAccessAble = False
                    RaiseEvent onCacheFolderStatusChanged(False)
                    Return False
                Else
                    _IsCacheAccessAble = True
                    RaiseEvent onCacheFolderStatusChanged(True)
                    Return True
                End If
            End If
        Catch ex As Exception
            _IsCacheAccessAble = False
            RaiseEvent onCacheFolderStatusChanged(False)
            Return False
        End Try
    End Function

    Public Sub New(ByRef ses As Syveza.Session)
        _session = ses
    End Sub

    Private _IsCacheAccessAble As Boolean = False
    Private _CacheFolder As String = String.Empty
    Private _session As Syveza.Session
End Class
