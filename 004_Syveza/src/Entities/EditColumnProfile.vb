' Holds a named column-editing profile for one view, with its query texts and a column translator
' string, and hands saving to the session's EditColumnsProfiles object.
Option Explicit On
Option Strict On
Option Infer Off

Namespace Entities
  Public Class EditColumnProfile
    Private _Id As Guid = Guid.Empty
    Private _ViewName As String = String.Empty
    Private _ProfileName As String = String.Empty
    Private _ColumnTranslator As String = String.Empty
    Private _Query As String = String.Empty
    Private _CountQuery As String = String.Empty
    Private _session As Session

    ''' <summary>
    ''' Both Save and Fields dereference this session, so it must be set before either is used.
    ''' </summary>
    Sub New(ByRef ses As Session)
      _session = ses
    End Sub

    Public Sub Save()
      _session.EditColumnsProfiles.Save(Me)
    End Sub

    ''' <summary>
    ''' Nothing is stored here: each read asks the session's Invoices object for the edit fields of
    ''' the current ViewName. Changing ViewName therefore changes the result, and every read repeats
    ''' the lookup. An assigned list is accepted and discarded.
    ''' </summary>
    Public Property Fields() As List(Of InvoiceField)
      Get
        Return _session.Invoices.GetInvoiceEditFields(_ViewName)
      End Get
      Set(ByVal Value As List(Of InvoiceField))
      End Set
    End Property

    Public Property Id() As Guid
      Get
        Return _Id
      End Get
      Set(ByVal value As Guid)
        _Id = value
      End Set
    End Property

    Public Property ViewName() As String
      Get
        Return _ViewName
      End Get
      Set(ByVal value As String)
        _ViewName = value
      End Set
    End Property

    Public Property ProfileName() As String
      Get
        Return _ProfileName
      End Get
      Set(ByVal value As String)
        _ProfileName = value
      End Set
    End Property

    Public Property ColumnTranslator() As String
      Get
        Return _ColumnTranslator
      End Get
      Set(ByVal value As String)
        _ColumnTranslator = value
      End Set
    End Property

    Public Property Query() As String
      Get
        Return _Query
      End Get
      Set(ByVal value As String)
        _Query = value
      End Set
    End Property

    Public Property CountQuery() As String
      Get
        Return _CountQuery
      End Get
      Set(ByVal value As String)
        _CountQuery = value
      End Set
    End Property
  End Class
End Namespace
