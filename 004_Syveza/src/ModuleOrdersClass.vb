' Records an order for OCR optimisation of one invoice document and sends notification mails about
' it. OrderOCR copies its arguments into the private fields, and every other private member reads
' them, so those members give meaningful results only after OrderOCR has filled them. It then
' writes an order head and one order line through stored procedures. After that it mails the
' seller with the document attached and, when the user has an email address, mails the buyer.
' Errors in saving and sending are shown in a message box and not passed on.
Imports System.Text
Imports System.Data.SqlClient
Imports Syveza.Entities

Public Class ModuleOrdersClass
    Private _documentId As Long
    Private _vendorId, _vendorName, _serial As String
    Private _userId As Guid
    Private _userName As String
    Private _attachmentData As Byte()
    Private _attachmentType As String
    Private _bilagscanId As String
    Private _user As User
    Private _message As String

    ''' <summary>
    ''' Returns True whenever it completes, because save and send errors are handled inside those
    ''' steps and don't change the result. An exception from the user lookup or from
    ''' GetOrderModulePrice still reaches the caller. From the document only the file extension and
    ''' original file name are used.
    ''' </summary>
    Public Function OrderOCR(ByVal documentId As Long, ByVal vendorName As String, ByVal vendorId As String, ByVal serial As String,
                           ByVal userId As Guid, ByVal userName As String, ByVal message As String,
                           ByVal attachmentData As Byte(), ByVal document As Document) _
                           As Boolean

        _documentId = documentId
        _vendorId = vendorId
        _vendorName = vendorName
        _serial = serial
        _userId = userId
        _userName = userName
        _attachmentData = attachmentData
        _attachmentType = document.FileExtension
        _message = message
        ' The looked-up user supplies DisplayName, login and Email to the mail templates, so it
        ' must be set before any mail is built.
        _user = SharedSession.Session.Users.GetById(userId)

        ' The id is the part of the original file name before the first underscore, so
        ' "4711_invoice.pdf" gives "4711"; a name without an underscore gives an empty id.
        Dim idParts As String() = Split(document.OrgFilename, "_")
        If idParts.Length > 1 Then
            _bilagscanId = idParts(0)
        Else
            _bilagscanId = ""
        End If

        ' Save order information
        SaveOrderInformation(attachmentData, document.FileExtension)

        ' The seller mail goes out even when saving failed, since SaveOrderInformation swallows
        ' its errors; the buyer mail is skipped when the user's Email is empty.
        SellerEmail()
        If _user.Email.Length > 0 Then BuyerEmail()

        Return True
    End Function

    ''' <summary>
    ''' Each placeholder is filled by an exact, case-sensitive Replace, so a token spelled
    ''' differently in a translation stays in the text. Every call queries the module price again,
    ''' which is one server round trip per template. Example: "&lt;vendorno&gt; &lt;vendorname&gt;"
    ''' with vendor "100" and name "Shop" becomes "100 Shop".
    ''' </summary>
    Private Function BuildString(ByVal message As String) As String
        Dim result As String = message
        result = result.Replace("<vendorno>", _vendorId)
        result = result.Replace("<vendorname>", _vendorName)
        result = result.Replace("<database>", _serial)
        result = result.Replace("<userfullname>", _user.DisplayName)
        result = result.Replace("<userlogin>", _user.login)
        result = result.Replace("<customercvr>", SharedSession.Session.Invoices.CurrentDatabase.CustomerCvr)
        result = result.Replace("<useremail>", _user.Email)
        result = result.Replace("<message>", _message)
        ' The price gets two decimals in the current culture, so 125 becomes "125.00" or "125,00"
        ' depending on the decimal separator.
        result = result.Replace("<price>", GetOrderModulePrice(1).ToString("F2"))

        Return result
    End Function

    ''' <summary>
    ''' Only the subject has a built-in fallback template, so an empty translated body is sent
    ''' empty. The mail carries the document bytes with their file extension as the attachment.
    ''' </summary>
    Private Sub SellerEmail()
        Dim theSubject As String = SharedSession.Session.Translate.GetText("OCROPTIMORDER_SELLEREMAILSUBJECT")
        If theSubject.Length = 0 Then theSubject = "_[BF4 OCR] <customercvr> - <vendorno> <vendorname>"
        theSubject = BuildString(theSubject)

        Dim theBody As String = SharedSession.Session.Translate.GetText("OCROPTIMORDER_SELLEREMAILBODY")
        theBody = BuildString(theBody)

        SendEmail("feedback@ocr-service.example", theSubject, theBody, _attachmentData, _attachmentType)

    End Sub

    ''' <summary>
    ''' The body is two translated parts joined together, and only vendorname, vendorno and username
    ''' are filled, without BuildString, so other tokens stay as written. &lt;username&gt; takes the
    ''' name passed to OrderOCR, not the looked-up display name. The subject gets no replacement,
    ''' and no attachment is sent.
    ''' </summary>
    Private Sub BuyerEmail()
        Dim theSubject As String = SharedSession.Session.Translate.GetText("OCROPTIMORDER_BUYEREMAILSUBJECT")
        If theSubject.Length = 0 Then theSubject = "_Bestilling af OCR-optimering af faktura"
        Dim theBody As New StringBuilder
        theBody.Append(SharedSession.Session.Translate.GetText("OCROPTIMORDER_BUYEREMAILBODY1") & SharedSession.Session.Translate.GetText("OCROPTIMORDER_BUYEREMAILBODY2"))
        theBody.Replace("<vendorname>", _vendorName)
        theBody.Replace("<vendorno>", _vendorId)
        theBody.Replace("<username>", _userName)

        SendEmail(_user.Email, theSubject, theBody.ToString)
    End Sub

    ''' <summary>
    ''' Uses the same placeholders as the seller mail, through BuildString.
    ''' </summary>
    Private Function getOrderLineDescription() As String
        Dim theDescription As String = SharedSession.Session.Translate.GetText("OCROPTIMORDER_ORDERLINEDESC")
        theDescription = BuildString(theDescription)

        Return theDescription
    End Function

    ''' <summary>
    ''' Writes the head first so its new id can go to SaveOrderLinie as the line's header id. If the
    ''' head save throws, the line is never written. A VB array declared with (8) holds nine
    ''' elements, indexes 0 to 8, one per parameter.
    ''' </summary>
    Private Sub SaveOrderInformation(ByRef attachmentData As Byte(), ByVal attachmentType As String)
        Try
            Dim orderHeadId As Guid = Guid.NewGuid
            Dim sqlParams(8) As SqlParameter

            sqlParams(0) = New SqlParameter
            sqlParams(0).DbType = DbType.Guid
            sqlParams(0).ParameterName = "@id"
            sqlParams(0).Value = orderHeadId

            sqlParams(1) = New SqlParameter
            sqlParams(1).DbType = DbType.String
            sqlParams(1).ParameterName = "@serial"
            sqlParams(1).Value = _serial

            sqlParams(2) = New SqlParameter
            sqlParams(2).DbType = DbType.Guid
            sqlParams(2).ParameterName = "@userid"
            sqlParams(2).Value = _userId

            sqlParams(3) = New SqlParameter
            sqlParams(3).DbType = DbType.String
            sqlParams(3).ParameterName = "@username"
            sqlParams(3).Value = _userName

            sqlParams(4) = New SqlParameter
            sqlParams(4).DbType = DbType.Int64
            sqlParams(4).ParameterName = "@docid"
            sqlParams(4).Value = _documentId

            sqlParams(5) = New SqlParameter
            sqlParams(5).DbType = DbType.Int16
            sqlParams(5).ParameterName = "@status"
            ' Every new order head is saved with status 1.
            sqlParams(5).Value = 1

            sqlParams(6) = New SqlParameter
            sqlParams(6).DbType = DbType.String
            sqlParams(6).ParameterName = "@creditorno"
            sqlParams(6).Value = _vendorId

            sqlParams(7) = New SqlParameter
            sqlParams(7).DbType = DbType.String
            sqlParams(7).ParameterName = "@creditorname"
            sqlParams(7).Value = _vendorName

            sqlParams(8) = New SqlParameter
            sqlParams(8).DbType = DbType.String
            sqlParams(8).ParameterName = "@bilagscanid"
            sqlParams(8).Value = _bilagscanId

            Dim db As New Database(SharedSession.Session)
            db.ExecuteSpServer("p_OrderHead_Save", sqlParams)

            SaveOrderLinie(orderHeadId, attachmentData, attachmentType)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores one line under the given head id with quantity 1, module 1's price and module number
    ''' 1, plus the note, description and raw attachment bytes. Errors are shown in a message box
    ''' and not rethrown.
    ''' </summary>
    Private Function SaveOrderLinie(ByVal headerid As Guid, ByRef attachmentData As Byte(), ByVal attachmentType As String) As Boolean
        Try
            Dim id As Guid = Guid.NewGuid
            Dim sqlParams(8) As SqlParameter

            sqlParams(0) = New SqlParameter
            sqlParams(0).DbType = DbType.Guid
            sqlParams(0).ParameterName = "@id"
            sqlParams(0).Value = id

            sqlParams(1) = New SqlParameter
            sqlParams(1).DbType = DbType.Guid
            sqlParams(1).ParameterName = "@headerid"
            sqlParams(1).Value = headerid

            sqlParams(2) = New SqlParameter
            sqlParams(2).DbType = DbType.String
            sqlParams(2).ParameterName = "@description"
            sqlParams(2).Value = getOrderLineDescription()

            sqlParams(3) = New SqlParameter
            sqlParams(3).DbType = DbType.String
            sqlParams(3).ParameterName = "@note"
            sqlParams(3).Value = _message

            sqlParams(4) = New SqlParameter
            sqlParams(4).DbType = DbType.Double
            sqlParams(4).ParameterName = "@itemcount"
            sqlParams(4).Value = 1

            sqlParams(5) = New SqlParameter
            sqlParams(5).DbType = DbType.Double
            sqlParams(5).ParameterName = "@itemprice"
            sqlParams(5).Value = GetOrderModulePrice(1)

            sqlParams(6) = New SqlParameter
            sqlParams(6).DbType = DbType.String
            sqlParams(6).ParameterName = "@attachmenttype"
            sqlParams(6).Value = attachmentType

            sqlParams(7) = New SqlParameter
            ' The byte array is bound by setting SqlDbType.VarBinary directly rather than through
            ' DbType.
            sqlParams(7).SqlDbType = SqlDbType.VarBinary
            sqlParams(7).ParameterName = "@attachmentdata"
            sqlParams(7).Value = attachmentData

            sqlParams(8) = New SqlParameter
            sqlParams(8).DbType = DbType.Int16
            sqlParams(8).ParameterName = "@moduleno"
            sqlParams(8).Value = 1

            Dim db As New Database(SharedSession.Session)
            db.ExecuteSpServer("p_OrderLine_Save", sqlParams)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Hands the mail and its attachment to the server procedure p_SendEmailWithAttachment, which
    ''' does the sending.
    ''' </summary>
    Public Sub SendEmail(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByRef attachmentData As Byte(), ByVal attachmentType As String)
        Try
            Dim SqlParms(4) As SqlParameter

            SqlParms(0) = New SqlParameter
            SqlParms(0).DbType = DbType.String
            SqlParms(0).ParameterName = "@SendTo"
            SqlParms(0).Value = SendTo

            SqlParms(1) = New SqlParameter
            SqlParms(1).DbType = DbType.String
            SqlParms(1).ParameterName = "@Subject"
            ' Line breaks are removed because a subject must be a single header line;
            ' "Order\r\nOCR " becomes "OrderOCR".
            SqlParms(1).Value = Subject.Replace(vbLf, "").Replace(vbCr, "").Trim

            SqlParms(2) = New SqlParameter
            SqlParms(2).DbType = DbType.String
            SqlParms(2).ParameterName = "@Message"
            SqlParms(2).Value = Message

            SqlParms(3) = New SqlParameter
            SqlParms(3).SqlDbType = SqlDbType.VarBinary
            SqlParms(3).ParameterName = "@attachmentdata"
            SqlParms(3).Value = attachmentData

            SqlParms(4) = New SqlParameter
            SqlParms(4).DbType = DbType.String
            SqlParms(4).ParameterName = "@attachmenttype"
            SqlParms(4).Value = attachmentType

            Dim db As New Database(SharedSession.Session)
            db.ExecuteSpServer("p_SendEmailWithAttachment", SqlParms)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub SendEmail(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String)
        Try
            Dim SqlParms(2) As SqlParameter

            SqlParms(0) = New SqlParameter
            SqlParms(0).DbType = DbType.String
            SqlParms(0).ParameterName = "@SendTo"
            SqlParms(0).Value = SendTo

            SqlParms(1) = New SqlParameter
            SqlParms(1).DbType = DbType.String
            SqlParms(1).ParameterName = "@Subject"
            SqlParms(1).Value = Subject.Replace(vbLf, "").Replace(vbCr, "").Trim

            SqlParms(2) = New SqlParameter
            SqlParms(2).DbType = DbType.String
            SqlParms(2).ParameterName = "@Message"
            SqlParms(2).Value = Message

            Dim db As New Database(SharedSession.Session)
            db.ExecuteSpServer("p_SendEmail", SqlParms)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the price column of the first returned row, and returns 0 when there is no data set,
    ''' table or row. There is no Try, so a failed query, or a price CDbl can't convert such as
    ''' DBNull, raises to the caller.
    ''' </summary>
    Public Function GetOrderModulePrice(ByVal no As Int16) As Double
        Dim result As Double

        Dim sqlParms(0) As SqlParameter
        sqlParms(0) = New SqlParameter
        sqlParms(0).DbType = DbType.Int16
        sqlParms(0).ParameterName = "@no"
        sqlParms(0).Value = no

        Dim db As New Database(SharedSession.Session)
        Dim retDS As DataSet = db.ExecuteSpServer("p_OrderModule_GetByNo", sqlParms)

        If retDS IsNot Nothing AndAlso retDS.Tables.Count > 0 AndAlso retDS.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = retDS.Tables(0).Rows(0)
            result = CDbl(row("price"))
        Else
            result = 0
        End If

        Return result
    End Function
End Class
