' Holds two entity types that both depend on a Session for every database call. AccountingTemplate
' is an in-memory record whose fields can be read and written through typed properties or by name
' through SetProperty and GetProperty. Saving it, and looking up any name it does not hold, is
' handed to the session's AccountingTemplates object. DataResult runs a stored procedure through
' the session's Invoices object when it is constructed and exposes the first table of the returned
' DataSet. Its constructors never throw: failures go to the session's Exceptions reporter and
' leave the DataSet empty, which the row properties report as -1 or Nothing.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Collections.Generic

Namespace Entities
  Public Class AccountingTemplate
    Private _id As Guid = Guid.Empty
    Private _Name As String = String.Empty
    Private _CreditorNumber As String = String.Empty
    Private _CreditorName As String = String.Empty
    Private _Amount As Double = 0
    Private _FlowProfileId As Guid = Guid.Empty
    Private _AutoApprove As Boolean = False
    ''' <summary>
    ''' Both default dates are computed when the object is created: the start is that day and the
    ''' end is ten years later. A template built and saved without setting them therefore covers
    ''' that span.
    ''' </summary>
    Private _StartDate As Date = Date.Today
    Private _EndDate As Date = Date.Today.AddYears(10)
    Private _IsPrivate As Boolean = False
    Private _IsOnLineCopy As Boolean = False
    Private _CreatedBy As String = String.Empty
    Private _Created As Date = Date.MinValue
    Private _Active As Boolean = True
    Private _AccountingTemplateId As Guid = Guid.Empty
    ''' <summary>
    ''' Used by Save and by GetProperty for names this class does not hold, so it must be non-null
    ''' before either is called.
    ''' </summary>
    Private _session As Session

    Sub New(ByRef ses As Session)
      _session = ses
    End Sub

    Public Overrides Function ToString() As String
      Return _Name
    End Function

    ''' <summary>
    ''' Matching ignores case because Name is upper-cased first, and a name outside the list is
    ''' ignored without error. Value must already hold a convertible type: CType unboxes Guid,
    ''' Boolean and Date, and AMOUNT is converted to Decimal and then stored in the Double field. A
    ''' Nothing Name throws, and a Nothing Value throws for the string cases because ToString is
    ''' called on it.
    ''' </summary>
    Public Sub SetProperty(ByVal Name As String, ByVal Value As Object)
      Select Case Name.ToUpper
        Case "ID" : _id = CType(Value, Guid)
        Case "FLOWPROFILEID" : _FlowProfileId = CType(Value, Guid)
        Case "AMOUNT" : _Amount = CType(Value, Decimal)
        Case "CREDITORNUMBER" : _CreditorNumber = Value.ToString
        Case "CREDITORNAME" : _CreditorName = Value.ToString
        Case "NAME" : _Name = Value.ToString
        Case "AUTOAPPROVE" : _AutoApprove = CType(Value, Boolean)
        Case "STARTDATE" : _StartDate = CType(Value, Date)
        Case "ENDDATE" : _EndDate = CType(Value, Date)
        Case "ISPRIVATE" : _IsPrivate = CType(Value, Boolean)
        Case "CREATEDBY" : _CreatedBy = Value.ToString
        Case "CREATED" : _Created = CType(Value, Date)
        Case "ACTIVE" : _Active = CType(Value, Boolean)
        Case "ACCOUNTINGTEMPLATEID" : _AccountingTemplateId = CType(Value, Guid)
      End Select
    End Sub

    ''' <summary>
    ''' Mirrors SetProperty for the same upper-cased names and returns the boxed field value. Any
    ''' other name, including one for the IsOnlyLineCopy flag, goes to the session's
    ''' AccountingTemplates.GetColumnvalue with this object and the name as given.
    ''' </summary>
    Public Function GetProperty(ByVal Name As String) As Object
      Select Case Name.ToUpper
        Case "ID" : Return _id
        Case "FLOWPROFILEID" : Return _FlowProfileId
        Case "AMOUNT" : Return _Amount
        Case "CREDITORNUMBER" : Return _CreditorNumber
        Case "CREDITORNAME" : Return _CreditorName
        Case "NAME" : Return _Name
        Case "AUTOAPPROVE" : Return _AutoApprove
        Case "STARTDATE" : Return _StartDate
        Case "ENDDATE" : Return _EndDate
        Case "ISPRIVATE" : Return _IsPrivate
        Case "CREATEDBY" : Return _CreatedBy
        Case "CREATED" : Return _Created
        Case "ACTIVE" : Return _Active
        Case "ACCOUNTINGTEMPLATEID" : Return _AccountingTemplateId
        Case Else : Return _session.AccountingTemplates.GetColumnvalue(Me, Name)
      End Select
    End Function

    Public Sub Save()
      _session.AccountingTemplates.Save(Me)
    End Sub

    Public Property Created() As Date
      Get
        Return _Created
      End Get
      Set(ByVal Value As Date)
        _Created = Value
      End Set
    End Property

    Public Property CreatedBy() As String
      Get
        Return _CreatedBy
      End Get
      Set(ByVal Value As String)
        _CreatedBy = Value
      End Set
    End Property

    Public Property IsPrivate() As Boolean
      Get
        Return _IsPrivate
      End Get
      Set(ByVal Value As Boolean)
        _IsPrivate = Value
      End Set
    End Property

    Public Property IsOnlyLineCopy() As Boolean
      Get
        Return _IsOnLineCopy
      End Get
      Set(ByVal Value As Boolean)
        _IsOnLineCopy = Value
      End Set
    End Property

    Public Property FlowProfileId() As Guid
      Get
        Return _FlowProfileId
      End Get
      Set(ByVal Value As Guid)
        _FlowProfileId = Value
      End Set
    End Property

    Public Property id() As Guid
      Get
        Return _id
      End Get
      Set(ByVal Value As Guid)
        _id = Value
      End Set
    End Property

    Public Property CreditorNumber() As String
      Get
        Return _CreditorNumber
      End Get
      Set(ByVal Value As String)
        _CreditorNumber = Value
      End Set
    End Property

    Public Property CreditorName() As String
      Get
        Return _CreditorName
      End Get
      Set(ByVal Value As String)
        _CreditorName = Value
      End Set
    End Property

    Public Property Name() As String
      Get
        Return _Name
      End Get
      Set(ByVal Value As String)
        _Name = Value
      End Set
    End Property

    Public Property Amount() As Double
      Get
        Return _Amount
      End Get
      Set(ByVal Value As Double)
        _Amount = Value
      End Set
    End Property

    Public Property AutoApprove() As Boolean
      Get
        Return _AutoApprove
      End Get
      Set(ByVal Value As Boolean)
        _AutoApprove = Value
      End Set
    End Property

    Public Property StartDate() As Date
      Get
        Return _StartDate
      End Get
      Set(ByVal Value As Date)
        _StartDate = Value
      End Set
    End Property

    Public Property EndDate() As Date
      Get
        Return _EndDate
      End Get
      Set(ByVal Value As Date)
        _EndDate = Value
      End Set
    End Property

    Public Property Active() As Boolean
      Get
        Return _Active
      End Get
      Set(ByVal Value As Boolean)
        _Active = Value
      End Set
    End Property

    Public Property AccountingTemplateId() As Guid
      Get
        Return _AccountingTemplateId
      End Get
      Set(ByVal Value As Guid)
        _AccountingTemplateId = Value
      End Set
    End Property

  End Class

  ''' <summary>
  ''' Runs one stored procedure at construction and wraps the resulting DataSet; the row helpers
  ''' read only the first table.
  ''' </summary>
  Public Class DataResult
    Implements IDisposable

    Private _ds As DataSet
    Private _session As Session

    ''' <summary>
    ''' Calls the procedure with a null parameter array. Any exception is reported and swallowed,
    ''' leaving _ds as Nothing.
    ''' </summary>
    Public Sub New(ByVal SpName As String, ByRef ses As Session)
      Try
        _session = ses
        _ds = _session.Invoices.ExecuteSp(SpName, CType(Nothing, SqlParameter()))
      Catch ex As Exception
        _session.Exceptions.Report("DataResult.New():" & ex.Message, ex)
      End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing rather than an empty collection when there are no rows, so callers must test
    ''' for Nothing or check HasData first.
    ''' </summary>
    Public ReadOnly Property Rows() As DataRowCollection
      Get
        If HasData Then Return _ds.Tables(0).Rows
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Destination picks the local or server execution path on the session's Invoices object. A
    ''' value matching neither case leaves _ds as Nothing, and so does a reported exception.
    ''' </summary>
    Public Sub New(ByVal SpName As String, ByVal Parms As List(Of QueryParameter), ByVal Destination As QueryDestination, ByRef ses As Session)
      Try
        _session = ses
        Select Case Destination
          Case QueryDestination.Local : _ds = _session.Invoices.ExecuteSp(SpName, Parms)
          Case QueryDestination.Server : _ds = _session.Invoices.ExecuteServerSp(SpName, Parms)
        End Select
      Catch ex As Exception
        _session.Exceptions.Report("DataResult.New():" & ex.Message, ex)
      End Try
    End Sub

    Public ReadOnly Property Ds() As DataSet
      Get
        Return _ds
      End Get
    End Property

    ''' <summary>
    ''' Returns -1 when there is no usable result (no DataSet, or a DataSet with no tables), which
    ''' keeps it distinct from 0 for an empty first table. HasData and FirstRow build on this: both
    ''' -1 and 0 make HasData False and FirstRow Nothing.
    ''' </summary>
    Public ReadOnly Property RowCount() As Integer
      Get
        If _ds Is Nothing Then Return -1
        If _ds.Tables.Count = 0 Then Return -1
        Return _ds.Tables(0).Rows.Count
      End Get
    End Property

    Public ReadOnly Property HasData() As Boolean
      Get
        If RowCount > 0 Then Return True
        Return False
      End Get
    End Property

    Public ReadOnly Property FirstRow() As DataRow
      Get
        If RowCount < 1 Then Return Nothing
        Return _ds.Tables(0).Rows(0)
      End Get
    End Property

    ' IDisposable
    Private disposedValue As Boolean = False ' To detect redundant calls

    ''' <summary>
    ''' Only records that disposal happened; _ds is left untouched and can still be read through Ds
    ''' afterward.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      If Not Me.disposedValue Then
        If disposing Then
        End If
      End If
      Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
      ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub
#End Region
  End Class

End Namespace
