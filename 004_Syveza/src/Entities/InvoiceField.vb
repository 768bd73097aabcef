Imports System.Data.SqlClient
Imports System.Windows.Forms

Namespace Entities
Public Class InvoiceField
    ''' <summary>
    ''' Only the DataRow constructor sets this field, and the Id property has no setter. A field
    ''' built with the session-only constructor therefore keeps Guid.Empty.
    ''' </summary>
    Private _Id As Guid = Guid.Empty
    Private _ViewName As String = String.Empty
    Private _ColumnName As String = String.Empty
    Private _Label As String = String.Empty
    Private _ColumnType As String = String.Empty
    Private _ComboViewName As String = String.Empty
    Private _IsReadonly As Boolean = False
    Private _SearchListName As String = String.Empty
    Private _SearchListReturnColumn As String = String.Empty
    ''' <summary>
    ''' The DataRow constructor never loads this value. It holds only what a caller assigns through
    ''' FieldValue.
    ''' </summary>
    Private _FieldValue As Object = Nothing
    Private _SortOrder As Integer = 0
    Private _ShowInList As Boolean = False
    Private _ShowInfieldList As Boolean = False
    Private _ColumnTranslator As String = String.Empty
    Private _IsMandatory As Boolean = False
    ''' <summary>
    ''' This field has no initializer, so it starts at HorizontalAlignment.Left, the enum's zero
    ''' value. It stays Left unless the constructor's Select Case matches RIGHT or CENTER.
    ''' </summary>
    Private _TextAlign As HorizontalAlignment
    ''' <summary>
    ''' Neither constructor fills this field. It is set only through the Row property.
    ''' </summary>
    Private _Row As DataRow = Nothing
    Private _SearchValidateSQL As String = String.Empty
    Private _SearchReturnSQL As String = String.Empty
    Private _SearchErrorMessageKey As String = String.Empty
    Private _SearchEditColumn As String = String.Empty
    ''' <summary>
    ''' CreditorValid starts True, and nothing in this class ever sets it to False.
    ''' </summary>
    Private _creditorValid As Boolean = True
    Private _session As Session

#Region "Properties table"

    Public Property CreditorValid() As Boolean
        Get
            Return _creditorValid
        End Get
        Set(ByVal value As Boolean)
            _creditorValid = value
        End Set
    End Property

    ''' <summary>
    ''' This constructor leaves every descriptive field at its default. Because _ColumnType stays
    ''' empty, ColumnType reads back as UNKNOWN until the setter assigns NUMERIC.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Returns the raw column name, not the translated Label.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _ColumnName
    End Function

    Public Sub New(ByVal Row As DataRow, ByRef ses As Session)
        Try
            _session = ses
            ' These assignments convert the row values implicitly. A DBNull in any of these
            ' columns throws a cast exception, which lands in the Catch below.
            Me._Id = Row("Id")
            Me._ViewName = Row("ViewName")
            Me._ColumnName = Row("ColumnName")
            Me._Label = Row("Label")
            Me._ColumnType = Row("ColumnType")
            Me._ComboViewName = Row("ComboViewName")
            Me._IsReadonly = Row("IsReadonly")
            Me._SearchListName = Row("SearchListName")
            Me._SearchListReturnColumn = Row("SearchListReturnColumn")
            Me._SortOrder = Row("sortorder")
            Me._ShowInList = Row("showinlist")
            Me._ShowInfieldList = Row("showinfieldlist")
            ' ToString turns a DBNull translator profile into an empty string, so a null in this
            ' column is accepted, unlike the columns above.
            Me._ColumnTranslator = Row("columntranslator").ToString()
            Me._IsMandatory = Row("ismandatory")

            ' The comparison ignores case because of ToUpper. Any other text, such as "justify" or
            ' an empty value, matches no case and leaves the default Left.
            Select Case Row("TextAlign").ToString().ToUpper()
                Case "LEFT"
                    Me._TextAlign = HorizontalAlignment.Left
                Case "RIGHT"
                    Me._TextAlign = HorizontalAlignment.Right
                Case "CENTER"
                    Me._TextAlign = HorizontalAlignment.Center
            End Select

            ' These three search columns may be null. A null keeps the empty-string default
            ' instead of failing.
            If Not Row("SearchValidateSQL").Equals(DBNull.Value) Then _SearchValidateSQL = Row("SearchValidateSQL").ToString
            If Not Row("SearchReturnSQL").Equals(DBNull.Value) Then _SearchReturnSQL = Row("SearchReturnSQL").ToString
            If Not Row("SearchErrorMessageKey").Equals(DBNull.Value) Then _SearchErrorMessageKey = Row("SearchErrorMessageKey").ToString
            ' The column check lets tables without a SearchEditColumn column still load. In that
            ' case _SearchEditColumn stays empty.
            If Row.Table.Columns.Contains("SearchEditColumn") Then
                If Not Row("SearchEditColumn").Equals(DBNull.Value) Then _SearchEditColumn = Row("SearchEditColumn").ToString
            End If

        Catch ex As Exception
            ' A message box is shown first. The error is then rethrown as a new plain Exception
            ' that carries only the text, so callers see neither the original exception type nor
            ' its stack.
            MsgBox(ex.Message)
            Throw New System.Exception(ex.Message)
        End Try
    End Sub

    Public Property SearchValidateSQL() As String
        Get
            Return _SearchValidateSQL
        End Get
        Set(ByVal Value As String)
            _SearchValidateSQL = Value
        End Set
    End Property

    Public Property SearchReturnSQL() As String
        Get
            Return _SearchReturnSQL
        End Get
        Set(ByVal Value As String)
            _SearchReturnSQL = Value
        End Set
    End Property

    Public Property SearchErrorMessageKey() As String
        Get
            Return _SearchErrorMessageKey
        End Get
        Set(ByVal Value As String)
            _SearchErrorMessageKey = Value
        End Set
    End Property

    Public Property SearchEditColumn() As String
        Get
            Return _SearchEditColumn
        End Get
        Set(ByVal Value As String)
            _SearchEditColumn = Value
        End Set
    End Property

    Public Property Row() As DataRow
        Get
            Return _Row
        End Get
        Set(ByVal Value As DataRow)
            _Row = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is read-only, so alignment can only come from the row passed to the DataRow
    ''' constructor.
    ''' </summary>
    Public ReadOnly Property TextAlign() As HorizontalAlignment
        Get
            Return _TextAlign
        End Get
    End Property

    Public Property IsMandatory() As Boolean
        Get
            Return _IsMandatory
        End Get
        Set(ByVal Value As Boolean)
            _IsMandatory = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes _ColumnTranslator under a different name. This is the profile that Label passes to
    ''' the translator.
    ''' </summary>
    Public Property ColumnTranslatorProfile() As String
        Get
            Return _ColumnTranslator
        End Get
        Set(ByVal Value As String)
            _ColumnTranslator = Value
        End Set
    End Property

    Public Property ShowInFieldList() As Boolean
        Get
            Return _ShowInfieldList
        End Get
        Set(ByVal Value As Boolean)
            _ShowInfieldList = Value
        End Set
    End Property

    Public Property ShowInList() As Boolean
        Get
            Return _ShowInList
        End Get
        Set(ByVal Value As Boolean)
            _ShowInList = Value
        End Set
    End Property

    Public Property SortOrder() As Integer
        Get
            Return _SortOrder
        End Get
        Set(ByVal Value As Integer)
            _SortOrder = Value
        End Set
    End Property

    Public Property FieldValue() As Object
        Get
            Return _FieldValue
        End Get
        Set(ByVal Value As [Object])
            _FieldValue = Value
        End Set
    End Property

    Public ReadOnly Property Id() As Guid
        Get
            Return _Id
        End Get
    End Property

    ''' <summary>
    ''' The value is upper-cased both when set and when read. A raw value stored by the constructor
    ''' still reads upper-cased, so "v_Invoice" comes back as "V_INVOICE".
    ''' </summary>
    Public Property ViewName() As String
        Get
            Return _ViewName.ToUpper
        End Get
        Set(ByVal Value As String)
            _ViewName = Value.ToUpper
        End Set
    End Property

    Public Property ColumnName() As String
        Get
            Return _ColumnName
        End Get
        Set(ByVal Value As String)
            _ColumnName = Value
        End Set
    End Property

    ''' <summary>
    ''' The text is computed on every read by asking the session's translator for the profile and
    ''' column name, with the stored label passed along. It needs _session to be set.
    ''' </summary>
    Public ReadOnly Property Label() As String
        Get
            Return _session.Translate.GetColumnText(_ColumnTranslator, _ColumnName, _Label)
        End Get
    End Property

    ''' <summary>
    ''' The stored text is matched without regard to case. For example, "Date" maps to DATO, "text"
    ''' maps to TEXTFIELD and "CboStatic" maps to COMBOLIST_STATIC. Anything unrecognised, including
    ''' an empty string, returns UNKNOWN.
    ''' </summary>
    Public Property ColumnType() As Enumerations.enumColumnType
        Get
            Select Case _ColumnType.ToUpper
                Case "COMBOLIST"
                    Return Enumerations.enumColumnType.COMBOLIST

                Case "SEARCH"
                    Return Enumerations.enumColumnType.SEARCH

                Case "TEXT"
                    Return Enumerations.enumColumnType.TEXTFIELD

                Case "CBOSTATIC"
                    Return Enumerations.enumColumnType.COMBOLIST_STATIC

                Case "MONEY"
                    Return Enumerations.enumColumnType.MONEY

                Case "BIT"
                    Return Enumerations.enumColumnType.BIT

                Case "NOTE"
                    Return Enumerations.enumColumnType.NOTE

                Case "DATE"
                    Return Enumerations.enumColumnType.DATO

                Case "CREDITOR"
                    Return Enumerations.enumColumnType.CREDITOR

                Case "CURRENCY"
                    Return Enumerations.enumColumnType.CURRENCY

                Case "CBOFLOW"
                    Return Enumerations.enumColumnType.CBOFLOW

                Case "CBOTEMPL"
                    Return Enumerations.enumColumnType.CBOTEMPL

                Case "NUMERIC"
                    Return Enumerations.enumColumnType.NUMERIC

                Case "DOCTYPE"
                    Return Enumerations.enumColumnType.DOCTYPE

                Case Else
                    Return Enumerations.enumColumnType.UNKNOWN
            End Select

        End Get
        Set(ByVal Value As Enumerations.enumColumnType)
            ' Only NUMERIC changes the stored text, and every other value leaves it as it was. For
            ' example, assigning BIT to a field loaded as "TEXT" still reads back TEXTFIELD.
            Select Case Value
                Case Enumerations.enumColumnType.NUMERIC
                    _ColumnType = "NUMERIC"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Like ViewName, the value is upper-cased on both set and get.
    ''' </summary>
    Public Property ComboViewName() As String
        Get
            Return _ComboViewName.ToUpper
        End Get
        Set(ByVal Value As String)
            _ComboViewName = Value.ToUpper
        End Set
    End Property

    Public Property IsReadonly() As Boolean
        Get
            Return _IsReadonly
        End Get
        Set(ByVal Value As Boolean)
            _IsReadonly = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter upper-cases the name, but the setter stores it as given. Code that reads through
    ''' the property always sees upper case.
    ''' </summary>
    Public Property SearchListName() As String
        Get
            Return _SearchListName.ToUpper
        End Get
        Set(ByVal Value As String)
            _SearchListName = Value
        End Set
    End Property

    Public Property SearchListReturnColumn() As String
        Get
            Return _SearchListReturnColumn
        End Get
        Set(ByVal Value As String)
            _SearchListReturnColumn = Value
        End Set
    End Property

    ''' <summary>
    ''' MemberwiseClone makes a shallow copy. Strings and value fields are copied, but the Row, the
    ''' FieldValue object and the session are shared with the original.
    ''' </summary>
    Public Function Clone() As InvoiceField
        Return MemberwiseClone()
    End Function
#End Region
End Class
End Namespace
