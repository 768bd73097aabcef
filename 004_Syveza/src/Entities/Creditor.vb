' Keeps one creditor's record in memory for a session: name, address, contact, payment, banking
' and workflow fields, plus ten generic text, flag and date slots. Workflows read and write the
' common fields by name through GetProperty and SetProperty, which ignore letter case; GetProperty
' hands names it does not know to the session's Creditors.GetColumnvalue. Changing properties
' writes nothing; Save copies each property whose name and type match a writable CreditorInfo
' property onto the cached record with the same id, or a new one, and passes it to Creditors.Save.
' The ComponentModel attributes decide which properties show in binding and property grids.
Imports Syveza.BFOnline.Interface.Library
Imports Syveza.BFOnline.Library.DTO

Namespace Entities

  Public Class Creditor
    ''' <summary>
    ''' Stays Guid.Empty until id or SetProperty("ID") sets it; Save looks the cached record up by
    ''' this value, so an unset id only matches a cached record whose id is also empty.
    ''' </summary>
    Private _id As Guid = Guid.Empty
    ''' <summary>
    ''' Each string field starts as empty text, so ToString and GetProperty return an empty string,
    ''' not Nothing, for a field never set.
    ''' </summary>
    Private _CreditorNumber As String = String.Empty
    Private _CVR As String = String.Empty
    Private _Name As String = String.Empty
    Private _Address1 As String = String.Empty
    Private _Address2 As String = String.Empty
    Private _ZipCode As String = String.Empty
    Private _City As String = String.Empty
    Private _Country As String = String.Empty
    Private _CountryCode As String = String.Empty
    Private _PhoneNumber As String = String.Empty
    Private _ContactName As String = String.Empty
    Private _ContactEmail As String = String.Empty
    Private _ContactPhone As String = String.Empty
    Private _WebSite As String = String.Empty
    Private _PaymentDays As Integer = 0
    Private _Note As String = String.Empty
    Private _ImportKey As String = String.Empty
    ''' <summary>
    ''' DefaultUserName and CurrencyCode can be read by name through GetProperty but have no
    ''' SetProperty case, so only their properties change them.
    ''' </summary>
    Private _DefaultUserName As String = String.Empty
    Private _CurrencyCode As String = String.Empty
    Private _FlowProfileId As Guid = Guid.Empty
    Private _InvoiceEMail As String = String.Empty
    Private _DefaultAccount As String = String.Empty
    ''' <summary>
    ''' Neither OCRString nor the Txt, Bol and Date slots that follow has a case in GetProperty or
    ''' SetProperty; GetProperty("Txt1") is answered by Creditors.GetColumnvalue rather than by this
    ''' field, and SetProperty drops such names.
    ''' </summary>
    Private _OCRString As String = String.Empty
    Private _txt1 As String = String.Empty
    Private _txt2 As String = String.Empty
    Private _txt3 As String = String.Empty
    Private _txt4 As String = String.Empty
    Private _txt5 As String = String.Empty
    Private _txt6 As String = String.Empty
    Private _txt7 As String = String.Empty
    Private _txt8 As String = String.Empty
    Private _txt9 As String = String.Empty
    Private _txt10 As String = String.Empty
    Private _bol1 As Boolean = False
    Private _bol2 As Boolean = False
    Private _bol3 As Boolean = False
    Private _bol4 As Boolean = False
    Private _bol5 As Boolean = False
    Private _bol6 As Boolean = False
    Private _bol7 As Boolean = False
    Private _bol8 As Boolean = False
    Private _bol9 As Boolean = False
    Private _bol10 As Boolean = False
    ''' <summary>
    ''' The generic dates start at 1 January 1900, whereas OIONotificationSend starts at
    ''' DateTime.MinValue; code testing for an unset date must compare against the default the
    ''' particular field uses.
    ''' </summary>
    Private _dt1 As DateTime = New DateTime(1900, 1, 1)
    Private _dt2 As DateTime = New DateTime(1900, 1, 1)
    Private _dt3 As DateTime = New DateTime(1900, 1, 1)
    Private _dt4 As DateTime = New DateTime(1900, 1, 1)
    Private _dt5 As DateTime = New DateTime(1900, 1, 1)
    Private _dt6 As DateTime = New DateTime(1900, 1, 1)
    Private _dt7 As DateTime = New DateTime(1900, 1, 1)
    Private _dt8 As DateTime = New DateTime(1900, 1, 1)
    Private _dt9 As DateTime = New DateTime(1900, 1, 1)
    Private _dt10 As DateTime = New DateTime(1900, 1, 1)
    ''' <summary>
    ''' Exposed as IsSplit and addressed by the key ISSPLIT in both GetProperty and SetProperty.
    ''' </summary>
    Private _isSplitCred As Boolean = False
    Private _oioNotificationSend As DateTime = DateTime.MinValue
    Private _intercompanyAccount As String = ""
    Private _AccountNumber As String = String.Empty
    Private _SWIFT_BIC As String = String.Empty

    ''' <summary>
    ''' Set once by the constructor; GetProperty's fallback and Save both go through its Creditors
    ''' object.
    ''' </summary>
    Private _session As Session

    ''' <summary>
    ''' Bindable(False) and Browsable(False) mark the generic slots as not for data binding and hide
    ''' them from property grids; Txt5 carries only Browsable(False).
    ''' </summary>
    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Txt1 As String
      Get
        Return _txt1
      End Get
      Set(value As String)
        _txt1 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Txt2 As String
      Get
        Return _txt2
      End Get
      Set(value As String)
        _txt2 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Txt3 As String
      Get
        Return _txt3
      End Get
      Set(value As String)
        _txt3 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Txt4 As String
      Get
        Return _txt4
      End Get
      Set(value As String)
        _txt4 = value
      End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property Txt5 As String
      Get
        Return _txt5
      End Get
      Set(value As String)
        _txt5 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Txt6 As String
      Get
        Return _txt6
      End Get
      Set(value As String)
        _txt6 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Txt7 As String
      Get
        Return _txt7
      End Get
      Set(value As String)
        _txt7 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Txt8 As String
      Get
        Return _txt8
      End Get
      Set(value As String)
        _txt8 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Txt9 As String
      Get
        Return _txt9
      End Get
      Set(value As String)
        _txt9 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Txt10 As String
      Get
        Return _txt10
      End Get
      Set(value As String)
        _txt10 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol1 As Boolean
      Get
        Return _bol1
      End Get
      Set(value As Boolean)
        _bol1 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol2 As Boolean
      Get
        Return _bol2
      End Get
      Set(value As Boolean)
        _bol2 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol3 As Boolean
      Get
        Return _bol3
      End Get
      Set(value As Boolean)
        _bol3 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol4 As Boolean
      Get
        Return _bol4
      End Get
      Set(value As Boolean)
        _bol4 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol5 As Boolean
      Get
        Return _bol5
      End Get
      Set(value As Boolean)
        _bol5 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol6 As Boolean
      Get
        Return _bol6
      End Get
      Set(value As Boolean)
        _bol6 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol7 As Boolean
      Get
        Return _bol7
      End Get
      Set(value As Boolean)
        _bol7 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol8 As Boolean
      Get
        Return _bol8
      End Get
      Set(value As Boolean)
        _bol8 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol9 As Boolean
      Get
        Return _bol9
      End Get
      Set(value As Boolean)
        _bol9 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Bol10 As Boolean
      Get
        Return _bol10
      End Get
      Set(value As Boolean)
        _bol10 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date1 As Date
      Get
        Return _dt1
      End Get
      Set(value As Date)
        _dt1 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date2 As Date
      Get
        Return _dt2
      End Get
      Set(value As Date)
        _dt2 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date3 As Date
      Get
        Return _dt3
      End Get
      Set(value As Date)
        _dt3 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date4 As Date
      Get
        Return _dt4
      End Get
      Set(value As Date)
        _dt4 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date5 As Date
      Get
        Return _dt5
      End Get
      Set(value As Date)
        _dt5 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date6 As Date
      Get
        Return _dt6
      End Get
      Set(value As Date)
        _dt6 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date7 As Date
      Get
        Return _dt7
      End Get
      Set(value As Date)
        _dt7 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date8 As Date
      Get
        Return _dt8
      End Get
      Set(value As Date)
        _dt8 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date9 As Date
      Get
        Return _dt9
      End Get
      Set(value As Date)
        _dt9 = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property Date10 As Date
      Get
        Return _dt10
      End Get
      Set(value As Date)
        _dt10 = value
      End Set
    End Property


    ''' <summary>
    ''' All fields keep their declared defaults; only the session is taken, and it must not be
    ''' Nothing for GetProperty's fallback or Save to work.
    ''' </summary>
    Public Sub New(ByRef ses As Session)
      _session = ses
    End Sub

    <ComponentModel.Bindable(False)>
    Overrides Function ToString() As String
      ' Controls that list creditors through ToString show the name, and an empty string while no
      ' name is set.
      Return _Name
    End Function

    ''' <summary>
    ''' Sets the property "Name" to the Value "Value".
    ''' This recognises the COMMON credits database fields and sets it correctly. 
    ''' These properties can be set in the Workflow (where the "plug-in" can be customized)
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="Value"></param>
    <ComponentModel.Bindable(False)>
    Sub SetProperty(ByVal Name As String, ByVal Value As Object)
      ' Do not write to database via this method!! The update button does that
      Select Case Name.ToUpper
        ' Name is upper-cased before matching, so "defaultAccount" and "DEFAULTACCOUNT" land in
        ' the same case; a Nothing Name throws, and a name with no case changes nothing.
        Case "DEFAULTACCOUNT" : _DefaultAccount = Value.ToString
        ' The Guid cases here and for ID assign Value as it comes, without ToString, so Value has
        ' to hold a Guid already.
        Case "FLOWPROFILEID" : _FlowProfileId = Value
        ' Each ToString case throws on a Nothing Value; any other object is stored as its text,
        ' e.g. the integer 12 as "12".
        Case "INVOICEEMAIL" : _InvoiceEMail = Value.ToString
        Case "ID" : _id = Value
        ' ToUpper on the literal gives CREDITORNUMBER, the same form as the other keys.
        Case "CreditorNumber".ToUpper() : _CreditorNumber = Value.ToString
        Case "CVR" : _CVR = Value.ToString
        Case "NAME" : _Name = Value.ToString
        Case "ADDRESS1" : _Address1 = Value.ToString
        Case "ADDRESS2" : _Address2 = Value.ToString
        Case "ZIPCODE" : _ZipCode = Value.ToString
        Case "CITY" : _City = Value.ToString
        Case "COUNTRY" : _Country = Value.ToString
        Case "PHONENUMBER" : _PhoneNumber = Value.ToString
        Case "CONTACTNAME" : _ContactName = Value.ToString
        Case "CONTACTEMAIL" : _ContactEmail = Value.ToString
        Case "CONTACTPHONE" : _ContactPhone = Value.ToString
        Case "WEBSITE" : _WebSite = Value.ToString
        ' CInt accepts numbers and numeric text: "30" gives 30, and 14.5 rounds to the even 14;
        ' text that is not numeric throws.
        Case "PAYMENTDAYS" : _PaymentDays = CInt(Value)
        Case "NOTE" : _Note = Value.ToString
        Case "IMPORTKEY" : _ImportKey = Value.ToString
        ' CBool turns "True" or "False" text and numbers into a flag, any non-zero number counting
        ' as True.
        Case "ISSPLIT" : _isSplitCred = CBool(Value)
        Case "INTERCOMPANYACCOUNT" : _intercompanyAccount = Value.ToString
        Case "COUNTRYCODE" : _CountryCode = Value.ToString
        Case "ACCOUNTNUMBER" : _AccountNumber = Value.ToString
        Case "SWIFT_BIC" : _SWIFT_BIC = Value.ToString
      End Select
    End Sub

    ''' <summary>
    ''' Hidden from binding and grids but reachable by name as DEFAULTACCOUNT in both GetProperty
    ''' and SetProperty.
    ''' </summary>
    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property DefaultAccount As String
      Get
        Return _DefaultAccount
      End Get
      Set(value As String)
        _DefaultAccount = value
      End Set
    End Property

    ''' <summary>
    ''' Gets a property with the name "Name" according to the COMMON data model. This function should be used in Workflows to get creditors properties.
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <returns></returns>
    <ComponentModel.Bindable(False)>
    Function GetProperty(ByVal Name As String) As Object
      ' Uses the same upper-cased keys as SetProperty and returns the field boxed as Object, so
      ' PAYMENTDAYS yields an Integer and ID a Guid that callers must cast.
      Select Case Name.ToUpper
        Case "DEFAULTACCOUNT" : Return _DefaultAccount
        Case "ID" : Return _id
        Case "CreditorNumber".ToUpper() : Return _CreditorNumber
        Case "CVR" : Return _CVR
        Case "NAME" : Return _Name
        Case "ADDRESS1" : Return _Address1
        Case "ADDRESS2" : Return _Address2
        Case "ZIPCODE" : Return _ZipCode
        Case "CITY" : Return _City
        Case "COUNTRY" : Return _Country
        Case "PHONENUMBER" : Return _PhoneNumber
        Case "CONTACTNAME" : Return _ContactName
        Case "CONTACTEMAIL" : Return _ContactEmail
        Case "CONTACTPHONE" : Return _ContactPhone
        Case "WEBSITE" : Return _WebSite
        Case "PAYMENTDAYS" : Return _PaymentDays
        Case "NOTE" : Return _Note
        Case "CURRENCYCODE" : Return _CurrencyCode
        Case "DEFAULTUSERNAME" : Return _DefaultUserName
        Case "FLOWPROFILEID" : Return _FlowProfileId
        Case "INVOICEEMAIL" : Return _InvoiceEMail
        Case "ISSPLIT" : Return _isSplitCred
        Case "INTERCOMPANYACCOUNT" : Return _intercompanyAccount
        Case "COUNTRYCODE" : Return _CountryCode
        Case "ACCOUNTNUMBER" : Return _AccountNumber
        Case "SWIFT_BIC" : Return _SWIFT_BIC
        ' Anything else, including the generic slots and OCRString, goes to the session's
        ' Creditors.GetColumnvalue with this creditor and Name in its original casing, so what
        ' comes back for those names is decided there.
        Case Else : Return _session.Creditors.GetColumnvalue(Me, Name)
      End Select
    End Function

    ''' <summary>
    ''' Hands the creditor to the session's creditors, whose handlers store it: the loaded record of the same id, or a new
    ''' one, takes the value of each property the two classes share.
    ''' </summary>
    <ComponentModel.Bindable(False)>
    Sub Save()
      ' Loads the session's creditors first so CachedItems holds the records the search below
      ' looks through.
      _session.Creditors.LoadItems()
      ' Find returns Nothing when no cached record has this id, and If then supplies a new
      ' CreditorInfo; a found record is the cached object itself, so its values change in the
      ' cache before Creditors.Save runs.
      Dim info As CreditorInfo = If(_session.Creditors.CachedItems.Find(Function(c) c.id = _id), New CreditorInfo)
      ' GetProperties lists the public properties of CreditorInfo; GetProperty(p.Name) matches a
      ' Creditor property only by exact, case-sensitive name.
      For Each p As Reflection.PropertyInfo In GetType(CreditorInfo).GetProperties()
        Dim own As Reflection.PropertyInfo = GetType(Creditor).GetProperty(p.Name)
        ' A value is copied only when the target can be written and both properties have the very
        ' same type: an Integer PaymentDays on both sides is copied, while the same name typed
        ' Long on one side is skipped, as are CreditorInfo properties Creditor lacks, which keep
        ' their cached or default values.
        If p.CanWrite AndAlso own IsNot Nothing AndAlso own.PropertyType Is p.PropertyType Then p.SetValue(info, own.GetValue(Me, Nothing), Nothing)
      Next
      ' Writing is left to Creditors.Save; this object is not refreshed from the stored record
      ' afterwards.
      _session.Creditors.Save(info)
    End Sub

    ''' <summary>
    ''' The lowercase name matches the one Save's cache search uses on CreditorInfo, and the exact
    ''' name its property copy needs.
    ''' </summary>
    <ComponentModel.Bindable(True), ComponentModel.Browsable(True)>
    Property id As Guid
      Get
        Return _id
      End Get
      Set(value As Guid)
        _id = value
      End Set
    End Property

    ''' <summary>
    ''' Also what ToString returns, so changing the name changes how the creditor shows in lists.
    ''' </summary>
    <ComponentModel.Bindable(True)>
    Property Name As String
      Get
        Return _Name
      End Get
      Set(value As String)
        _Name = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property CreditorNumber As String
      Get
        Return _CreditorNumber
      End Get
      Set(value As String)
        _CreditorNumber = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property CVR As String
      Get
        Return _CVR
      End Get
      Set(value As String)
        _CVR = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property Address1 As String
      Get
        Return _Address1
      End Get
      Set(value As String)
        _Address1 = value
      End Set
    End Property

    ''' <summary>
    ''' Hidden from binding and grids, unlike Address1, yet reachable by name as ADDRESS2 in both
    ''' switches.
    ''' </summary>
    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property Address2 As String
      Get
        Return _Address2
      End Get
      Set(value As String)
        _Address2 = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property ZipCode As String
      Get
        Return _ZipCode
      End Get
      Set(value As String)
        _ZipCode = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property City As String
      Get
        Return _City
      End Get
      Set(value As String)
        _City = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property Country As String
      Get
        Return _Country
      End Get
      Set(value As String)
        _Country = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property CountryCode As String
      Get
        Return _CountryCode
      End Get
      Set(value As String)
        _CountryCode = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property PhoneNumber As String
      Get
        Return _PhoneNumber
      End Get
      Set(value As String)
        _PhoneNumber = value
      End Set
    End Property

    ''' <summary>
    ''' Whole days as an Integer, 0 until set; Save copies it only into a CreditorInfo property that
    ''' is also Integer.
    ''' </summary>
    <ComponentModel.Bindable(True), ComponentModel.Browsable(True)>
    Property PaymentDays As Integer
      Get
        Return _PaymentDays
      End Get
      Set(value As Integer)
        _PaymentDays = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property CurrencyCode As String
      Get
        Return _CurrencyCode
      End Get
      Set(value As String)
        _CurrencyCode = value
      End Set
    End Property

    <ComponentModel.Bindable(True)>
    Property IsSplit As Boolean
      Get
        Return _isSplitCred
      End Get
      Set(value As Boolean)
        _isSplitCred = value
      End Set
    End Property

    ''' <summary>
    ''' The invoice splitting must be used???
    ''' </summary>
    ''' <returns></returns>
    <ComponentModel.Bindable(True)>
    Public Property SplitInvoice_Use As Boolean

    <ComponentModel.Bindable(True)>
    Property IntercompanyAccount As String
      Get
        Return _intercompanyAccount
      End Get
      Set(value As String)
        _intercompanyAccount = value
      End Set
    End Property

    ''' <summary>
    ''' Like SplitInvoice_Use above, this auto-property has no field in the list and no key in
    ''' GetProperty or SetProperty; it starts as Nothing, not empty text, and reaches storage only
    ''' if CreditorInfo has a writable String property of the same name.
    ''' </summary>
    <ComponentModel.Bindable(True)>
    Public Property SplitInvoice_FinanceAccount As String

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property Note As String
      Get
        Return _Note
      End Get
      Set(value As String)
        _Note = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property ContactName As String
      Get
        Return _ContactName
      End Get
      Set(value As String)
        _ContactName = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property ContactEmail As String
      Get
        Return _ContactEmail
      End Get
      Set(value As String)
        _ContactEmail = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property ContactPhone As String
      Get
        Return _ContactPhone
      End Get
      Set(value As String)
        _ContactPhone = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property WebSite As String
      Get
        Return _WebSite
      End Get
      Set(value As String)
        _WebSite = value
      End Set
    End Property

    ''' <summary>
    ''' Hidden from grids but readable and writable by name as ACCOUNTNUMBER, like SWIFT_BIC below.
    ''' </summary>
    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property AccountNumber As String
      Get
        Return _AccountNumber
      End Get
      Set(value As String)
        _AccountNumber = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property SWIFT_BIC As String
      Get
        Return _SWIFT_BIC
      End Get
      Set(value As String)
        _SWIFT_BIC = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property OCRString As String
      Get
        Return _OCRString
      End Get
      Set(value As String)
        ' All spaces are removed and other white space trimmed from the ends: " 12 345 678 "
        ' becomes "12345678". A Nothing value throws here.
        _OCRString = value.Replace(" ", "").Trim
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property FlowProfileId As Guid
      Get
        Return _FlowProfileId
      End Get
      Set(value As Guid)
        _FlowProfileId = value
      End Set
    End Property

    ''' <summary>
    ''' Backed by _InvoiceEMail; the key INVOICEEMAIL matches either spelling because keys are
    ''' upper-cased.
    ''' </summary>
    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property InvoiceEmail As String
      Get
        Return _InvoiceEMail
      End Get
      Set(value As String)
        _InvoiceEMail = value
      End Set
    End Property

    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Property DefaultUserName As String
      Get
        Return _DefaultUserName
      End Get
      Set(value As String)
        _DefaultUserName = value
      End Set
    End Property

    ''' <summary>
    ''' Starts at DateTime.MinValue and has no key in GetProperty or SetProperty, so it is read and
    ''' set only through this property or by Save's name match.
    ''' </summary>
    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property OIONotificationSend As Date
      Get
        Return _oioNotificationSend
      End Get
      Set(value As Date)
        _oioNotificationSend = value
      End Set
    End Property

    ''' <summary>
    ''' Set by name as IMPORTKEY in SetProperty; GetProperty has no IMPORTKEY case, so asking for it
    ''' by name goes to Creditors.GetColumnvalue instead of this field.
    ''' </summary>
    <ComponentModel.Bindable(False), ComponentModel.Browsable(False)>
    Public Property ImportKey As String
      Get
        Return _ImportKey
      End Get
      Set(value As String)
        _ImportKey = value
      End Set
    End Property

    ''' <summary>
    ''' Identitet/virksomhedsfod vurdering
    ''' </summary>
    ''' <returns></returns>
    <ComponentModel.Bindable(True), ComponentModel.Browsable(True)>
    Public Property RisikaAssessment As RisikaAssessment

    ''' <summary>
    ''' Billede af vurderingen i "Risica" programmet
    ''' </summary>
    <ComponentModel.Bindable(True), ComponentModel.Browsable(True)>
    Public Property Risk As Drawing.Bitmap

  End Class
End Namespace
