' Shows a single creditor for viewing and editing in a tabbed control and writes the edited values
' back to it. Initialize loads the creditor, fills the fields, sets up combo boxes and translated
' captions, and then removes tabs based on configuration and permissions. Save copies the fields
' back and stores the creditor and its custom fields. The invoice, split and intercompany-account
' data are loaded when their tab is selected. Every method reads and writes the shared Cred field,
' so Initialize must run before the tab handlers or Save use it; the onClose event tells the host
' that the user is done.
Imports System.Collections.Generic
Imports Syveza.BFOnline.Library.DTO
Imports Syveza.Entities
Imports SyveZa.BatchFlow4.Controls.ProkuraMatrix

Public Class ctrlCreditor
    ''' <summary>
    ''' Raised after a successful save or after Cancel; the control never closes itself, so the host
    ''' must handle this to dismiss it.
    ''' </summary>
    Public Event onClose()

    ''' <summary>
    ''' Returns the creditor being edited, which is Nothing until Initialize or Save has set it.
    ''' </summary>
    Public ReadOnly Property Creditor() As Creditor
        Get
            Return Cred
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the embedded document viewer; OK and Cancel also clear it before raising
    ''' onClose.
    ''' </summary>
    Public Sub ClearCache()
        Me.ctDocument.ClearCache()
    End Sub

    ''' <summary>
    ''' Order matters: custom fields are initialized first, then the creditor is fetched by Id and
    ''' bound, then the document viewer gets a fresh Guid. The display rules run again last;
    ''' removing an already removed tab key does nothing, so repeating them is harmless.
    ''' </summary>
    Public Sub Initialize(ByVal Id As Guid)
        customFields.Initialize()
        Initialize(SharedSession.Session.Creditors.Item(Id, False)) ' Initialize creditor
        ctDocument.Initialize(Guid.NewGuid())
        Initialize_display

    End Sub

    ''' <summary>
    ''' Binds an already loaded creditor and works out the split-related flags before the tab rules
    ''' below use them.
    ''' </summary>
    Public Sub Initialize(ByVal Item As Creditor)
        Cred = Item
        LoadCreditor() ' Load all fields from config
        Dim CustomerUsesSplit As Boolean = SharedSession.Session.Users.CustomerUsesSplit
        ' _UsesPleo becomes True only when this upload key reads exactly "0"; any other value,
        ' including a missing one, leaves it False.
        _UsesPleo = SharedSession.Session.Configuration.GetKeyValue("PLEO_UPLOAD_USE") = "0"
        Dim Permission As AccessProfile = SharedSession.Session.AccessControl.Permissions.GetPermission("SPLITINVOISEVIEW")
        ' Split editing is enabled only when the customer uses split and the user has execute
        ' rights on SPLITINVOISEVIEW; only then is the split list loaded now.
        Dim IsSplitAccessible As Boolean = Permission.Execute ' Have rights to edit split relations
        If CustomerUsesSplit Then
            If IsSplitAccessible Then
                Me._UseSplit = True
                LoadSplits()
            End If
        End If

        ' When _UsesPleo is False, the split tab is removed if split editing is off, if the
        ' creditor has never been saved (empty id), or if the creditor is not marked as split;
        ' removing an absent page does nothing. When _UsesPleo is True, only the split list is
        ' hidden.
        If (Not _UsesPleo) Then
            If (Not _UseSplit Or Cred.id = Guid.Empty) Then
                IsSplitCheckBox.Visible = False
                MyTab.TabPages.Remove(TabSplit)
            End If

            If (Not Cred.IsSplit) Then
                MyTab.TabPages.Remove(TabSplit)
            End If
        Else
            Me.SplitList_Kreditor.Visible = False
        End If

        ' Init comboboxes
        cboUser.LoadUsers(True)
        CboCur.Initialize()
        ' SetCaptions also applies edit permissions, so it must run after the combo boxes are
        ' initialized; the two Enabled lines below then override what it set for the flow combo
        ' and OCR text.
        SetCaptions()
        CboFlow.Initialize()

        ' Setup user field visibility
        cboUser.Visible = False
        lblDefUser.Visible = False

        ' Set ReadOnly if customer does not use flows (accounting app)
        CboFlow.Enabled = True
        txtOcrString.Enabled = True

        ' Disable Flow viewing button by default
        If (CboFlow.SelectedItem IsNot Nothing) Then
            btnViewFlow.Enabled = True
        Else
            btnViewFlow.Enabled = False
        End If

        ' Custom fields are keyed by the creditor number; Save later stores them under the number
        ' that was current at save time.
        customFields.VendorNo = Cred.CreditorNumber
        ' Runs after LoadCreditor, so the country-code list it binds replaces the list bound
        ' there.
        SetupCountryCodeField()
        Initialize_display()
    End Sub

    ''' <summary>
    ''' Removes tabs and fields that do not apply to the configured database type or to the current
    ''' user's rights.
    ''' </summary>
    Public Sub Initialize_display()
        Dim DbType As String = sharedsession.Session.Configuration.GetKeyValue("DBTYPE")

        Select Case DbType
            ' For a contract-archive database, the invoices, flow (TabPage2) and custom tabs are
            ' removed and the payment-days field is hidden.
            Case "CONTRACTARCHIVE"
                ' Hide invoices tab
                MyTab.TabPages.RemoveByKey("TabInvoices")
                MyTab.TabPages.RemoveByKey("TabPage2")
                MyTab.TabPages.RemoveByKey("TabCustom")
                ' Set ReadOnly if customer does not use payments
                lblPayment.Visible = False
                txtPay.Visible = False

            Case Else

        End Select

        ' Without execute rights on SHOWVENDORINVOICES, the invoices tab is removed even for other
        ' database types.
        If Not CType(SharedSession.Session.AccessControl.Permissions.GetPermission("SHOWVENDORINVOICES"), AccessProfile).Execute Then MyTab.TabPages.RemoveByKey("TabInvoices")
        ' The custom-fields tab is removed when CREDITOR_SHOWCUSTOM is "1" and the user is not the
        ' one login compared here; any other key value keeps it.
        If SharedSession.Session.Users.CurrentUser.UserInfo.Login <> "syveza" AndAlso SharedSession.Session.Configuration.GetKeyValue("CREDITOR_SHOWCUSTOM") = "1" Then MyTab.TabPages.RemoveByKey("TabCustom")
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Private declarations"
    ''' <summary>
    ''' Records the last value passed to CanAlterData.
    ''' </summary>
    Private _AlterData As Boolean = True
    ''' <summary>
    ''' True only when the customer uses split and the user may view split relations; Save reads it
    ''' to decide whether IsSplit comes from the checkbox.
    ''' </summary>
    Private _UseSplit As Boolean = False
    Private _UsesPleo As Boolean = False
    ''' <summary>
    ''' Creditor shared by all load, save and tab handlers.
    ''' </summary>
    Private Cred As Creditor = Nothing

#End Region

#Region "Load/Save/Delete Methods"
    ''' <summary>
    ''' Copies every creditor property into its control. Any exception is reported with this
    ''' method's name and then swallowed, so the fields after the failing one keep their previous
    ''' values.
    ''' </summary>
    Private Sub LoadCreditor()
        Try
            txtName.Text = Cred.Name
            txtNo.Text = Cred.CreditorNumber
            txtCVR.Text = Cred.CVR
            txtWebSite.Text = Cred.WebSite
            txtPay.Text = Cred.PaymentDays.ToString
            txtPhone.Text = Cred.PhoneNumber
            txtAdr1.Text = Cred.Address1
            txtAdr2.Text = Cred.Address2
            txtZip.Text = Cred.ZipCode
            txtCity.Text = Cred.City
            txtCountry.Text = Cred.Country
            txtConName.Text = Cred.ContactName
            txtConPhone.Text = Cred.ContactPhone
            txtConEmail.Text = Cred.ContactEmail
            txtNote.Text = Cred.Note
            CboCur.SetSelectedByCode(Cred.CurrencyCode)
            cboUser.SetSelectedByLogin(Cred.DefaultUserName)
            CboFlow.SetSelectedById(Cred.FlowProfileId)
            txtInvoiceEmail.Text = Cred.InvoiceEmail
            txtDefaultAccount.Text = Cred.DefaultAccount
            txtOcrString.Text = Cred.OCRString


            ' A fixed code-to-name list is bound here first; SetupCountryCodeField later replaces
            ' this data source with the codes returned by the API.
            Dim tempList = New List(Of KeyValuePair(Of String, String))
            tempList.Add(New KeyValuePair(Of String, String)("DK", "Danmark"))
            tempList.Add(New KeyValuePair(Of String, String)("GB", "England"))
            tempList.Add(New KeyValuePair(Of String, String)("DE", "Tyskland"))
            tempList.Add(New KeyValuePair(Of String, String)("US", "USA"))
            tempList.Add(New KeyValuePair(Of String, String)("SE", "Sverige"))

            cboCountryCode.DataSource = tempList
            cboCountryCode.SelectedText = Cred.CountryCode

            IsSplitCheckBox.Checked = Cred.IsSplit

            txtAccountNumber.Text = Cred.AccountNumber
            txtSWIFT_BIC.Text = Cred.SWIFT_BIC


        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlCreditor.LoadCreditor():" & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the split list from scratch, so it can be called again after a relation is added or
    ''' edited.
    ''' </summary>
    Public Sub LoadSplits()

        SplitList_Kreditor.Items.Clear()
        Dim Ds As DataSet
        ' The SPLIT_ALL_FLOWS value is compared with the number 0; when it is 0 the V2 query is
        ' used, and otherwise the older query is used.
        If (SharedSession.Session.Configuration.GetKeyValue("SPLIT_ALL_FLOWS") = 0) Then
            Ds = SharedSession.Session.Creditors.getSplitsByCreditorNo_V2(Cred.CreditorNumber)
        Else
            Ds = SharedSession.Session.Creditors.getSplitsByCreditorNo(Cred.CreditorNumber)
        End If


        If Not Ds Is Nothing Then
            If Not Ds.Tables(0) Is Nothing Then
                ' Only the first table is read, and each item shows columns 0 to 3; column 3 holds
                ' the relation id that the edit and delete handlers parse as a Guid.
                For Each DRow As DataRow In Ds.Tables(0).Rows
                    If (Not DRow Is Nothing Or Not DRow.ToString = "") Then
                        If (DRow.ItemArray(0) IsNot "" AndAlso DRow.ItemArray(1) IsNot "" AndAlso Not (DRow.ItemArray(2) Is "")) Then
                            ' Rows whose fifth column (index 4) is empty get a different
                            ' BackColor; all other rows keep the default look.
                            If (DRow.ItemArray(4).ToString Is String.Empty) Then

                                Dim NewUserRow As New ListViewItem({DRow.ItemArray(0), DRow.ItemArray(1), DRow.ItemArray(2), DRow.ItemArray(3).ToString})
                                NewUserRow.BackColor = Color.FromArgb(1, 255, 153, 153)
                                SplitList_Kreditor.Items.Add(NewUserRow)
                            Else
                                Dim newRow As New ListViewItem({DRow.ItemArray(0), DRow.ItemArray(1), DRow.ItemArray(2), DRow.ItemArray(3).ToString})
                                SplitList_Kreditor.Items.Add(newRow)
                            End If
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' This copies the fields into the Creditor object, stores it and saves the custom fields. It returns
    ''' False only when the creditor number is blank.
    ''' </summary>
    Public Function Save() As Boolean
        ' A blank or whitespace-only creditor number stops the save before anything on the
        ' creditor is changed.
        If txtNo.Text.Trim.Length = 0 Then
            MessageBox.Show(SharedSession.Session.Translate.GetText("CREDITOR_MUST_FILL"), SharedSession.Session.Translate.GetText("CREDITOR_ADD"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' With no creditor loaded, a new one is created with a fresh Guid so that Save can also
        ' add a creditor.
        If Cred Is Nothing Then
            'new item
            Cred = New Creditor(SharedSession.Session)
            Cred.id = Guid.NewGuid
        End If
        Cred.Name = txtName.Text
        Cred.CreditorNumber = txtNo.Text
        Cred.CVR = txtCVR.Text
        Cred.WebSite = txtWebSite.Text
        ' Non-numeric payment days are stored as -1; for example, "30" is stored as 30 and "abc"
        ' is stored as -1.
        If IsNumeric(txtPay.Text) Then Cred.PaymentDays = txtPay.Text Else Cred.PaymentDays = -1
        Cred.PhoneNumber = txtPhone.Text
        Cred.Address1 = txtAdr1.Text
        Cred.Address2 = txtAdr2.Text
        Cred.ZipCode = txtZip.Text
        Cred.City = txtCity.Text
        Cred.Country = txtCountry.Text
        ' An unset country-code value is stored as an empty string rather than Nothing.
        If (cboCountryCode.Value = Nothing) Then
            Cred.CountryCode = ""
        Else
            Cred.CountryCode = cboCountryCode.Value.ToString()
        End If
        Cred.ContactName = txtConName.Text
        Cred.ContactPhone = txtConPhone.Text
        Cred.ContactEmail = txtConEmail.Text
        Cred.Note = txtNote.Text
        Cred.CurrencyCode = CboCur.CurrencyCode
        Cred.DefaultUserName = cboUser.SelectedUserName
        Cred.FlowProfileId = CboFlow.SelectedId
        Cred.InvoiceEmail = txtInvoiceEmail.Text.Trim()
        Cred.DefaultAccount = txtDefaultAccount.Text.Trim()
        Cred.OCRString = txtOcrString.Text.Trim()
        Cred.AccountNumber = txtAccountNumber.Text
        Cred.SWIFT_BIC = txtSWIFT_BIC.Text
        ' When split editing is off, IsSplit is forced to False whatever the checkbox shows.
        If _UseSplit Then
            Cred.IsSplit = IsSplitCheckBox.Checked ' Set split variable
        Else
            Cred.IsSplit = _UseSplit
        End If
        ' The intercompany account comes from the combo on the split tab and is left empty when no
        ' value is selected.
        If (cboInterCompanyAccount.Value = Nothing) Then
            Cred.IntercompanyAccount = ""
        Else
            Cred.IntercompanyAccount = cboInterCompanyAccount.Value
        End If

        ' The creditor is stored first, and then the custom fields are saved under the creditor
        ' number just written, so a renumbered creditor keeps its custom data under the new
        ' number.
        Cred.Save()
        customFields.SaveData(Cred.CreditorNumber)
        Return True
    End Function

    ''' <summary>
    ''' Sets translated captions and applies edit rights. Later steps override earlier ones, so the
    ''' order below decides the final enabled and read-only state of each control.
    ''' </summary>
    Private Sub SetCaptions()
        IsSplitCheckBox.Text = SharedSession.Session.Translate.GetText("SPLIT_INVOICE")

        btnOK.Text = SharedSession.Session.Translate.GetText("OK")
        btnCancel.Text = SharedSession.Session.Translate.GetText("CANCEL")
        lblName.Text = SharedSession.Session.Translate.GetText("NAME")
        lblCredNo.Text = SharedSession.Session.Translate.GetText("CRED_NO")
        lblCVR.Text = SharedSession.Session.Translate.GetText("CVR")
        lblWebsite.Text = SharedSession.Session.Translate.GetText("WEBSITE")
        lblPayment.Text = SharedSession.Session.Translate.GetText("CRED_PAYDAYS")
        lblPhone.Text = SharedSession.Session.Translate.GetText("PHONE")
        lblAddr1.Text = SharedSession.Session.Translate.GetText("ADDRESS1")
        lblAddr2.Text = SharedSession.Session.Translate.GetText("ADDRESS2")
        lblZip.Text = SharedSession.Session.Translate.GetText("ZIPCODE")
        lblCity.Text = SharedSession.Session.Translate.GetText("CITY")
        lblConName.Text = SharedSession.Session.Translate.GetText("NAME")
        lblConPhone.Text = SharedSession.Session.Translate.GetText("PHONE")
        lblConEmail.Text = SharedSession.Session.Translate.GetText("EMAIL")
        GrpCreditor.Text = SharedSession.Session.Translate.GetText("CREDITOR")
        grpAddress.Text = SharedSession.Session.Translate.GetText("ADDRESS")
        grpContact.Text = SharedSession.Session.Translate.GetText("CONTACT_PERSON")
        lblCurrency.Text = SharedSession.Session.Translate.GetText("CURRENCY")
        lblDefUser.Text = SharedSession.Session.Translate.GetText("USERLOGIN")
        TabPage1.Text = SharedSession.Session.Translate.GetText("CREDITOR")
        TabPage2.Text = SharedSession.Session.Translate.GetText("FLOW")
        TabInvoices.Text = SharedSession.Session.Translate.GetText("INVOICES")
        lblFlow.Text = SharedSession.Session.Translate.GetText("FLOW")
        lblFlowMail.Text = SharedSession.Session.Translate.GetText("EMAIL")
        lblDefaultAccount.Text = SharedSession.Session.Translate.GetText("ACCOUNT")
        lblOcrString.Text = SharedSession.Session.Translate.GetText("OCR")
        ' canEdit comes from the configured visible buttons and controls whether OK is visible and
        ' whether text boxes are made read-only; the CREDITORS write permission is applied
        ' separately in CanAlterData.
        Dim canEdit As Boolean = SharedSession.Session.Configuration.VisibleButtons.btnEditCreditor

        TabCustom.Text = SharedSession.Session.Translate.GetText("CUSTOM_FIELDS")

        '''''Split Flow
        btnOK.Visible = canEdit
        TabInvoices.Text = SharedSession.Session.Translate.GetText("INVOICES")
        lblInterCompanyAccount.Text = SharedSession.Session.Translate.GetText("SPLIT_CRED_INTERACCOUNT")
        lblInterCompanyAccountDesc.Text = SharedSession.Session.Translate.GetText("SPLIT_CRED_INTERACCOUNTDESC")

        lblCountry.Text = SharedSession.Session.Translate.GetText("CONTACT_COUNTRY")
        lblCountryCode.Text = SharedSession.Session.Translate.GetText("COUNTRY_CODE")

        lblAccountNumber.Text = SharedSession.Session.Translate.GetText("ACCOUNTNUMBER")
        lblSWIFT_BIC.Text = SharedSession.Session.Translate.GetText("SWIFT_BIC")
        TabPayment.Text = SharedSession.Session.Translate.GetText("PAYMENT_INFO")

        lblSwiftDescription.Text = SharedSession.Session.Translate.GetText("CREDITOR_SWIFT_DESCRIPTION")
        lblAccountNumberDescription.Text = SharedSession.Session.Translate.GetText("CREDITOR_ACCOUNTNUMBER_DESCRIPTION")

        If Not canEdit Then
            txtNote.ReadOnly = True
            txtNote.BackColor = Color.LightSteelBlue
            txtNote.ForeColor = Color.Black
        End If

        ' Only text boxes that sit directly inside a top-level group box are matched, by the
        ' ending of their full type name; text boxes nested deeper, or on tab pages, are not made
        ' read-only here.
        For Each Ctrl As Control In Me.Controls
            If Ctrl.GetType().ToString.ToLower.EndsWith("groupbox") Then
                For Each BoxCtrl As Control In Ctrl.Controls
                    If BoxCtrl.GetType().ToString().ToLower.EndsWith("textbox") Then
                        If (Not canEdit) Then
                            Dim txt As TextBox = BoxCtrl
                            txt.ReadOnly = True
                            txt.BackColor = Color.LightSteelBlue
                            txt.ForeColor = Color.Black
                        End If
                    End If
                Next
            End If
        Next

        TabSplit.Text = SharedSession.Session.Translate.GetText("SPLIT")
        AddSplitBtn.Text = SharedSession.Session.Translate.GetText("ADD")
        DeleteSplitBtn.Text = SharedSession.Session.Translate.GetText("DELETE")

        ' Set access data
        Me.CanAlterData(CType(SharedSession.Session.AccessControl.Permissions.GetPermission("CREDITORS"), AccessProfile).Write)

        ' Always enabled
        CboFlow.Enabled = True
        CboFlow.ShowButtons = True
        txtInvoiceEmail.Enabled = True
        txtInvoiceEmail.BackColor = Color.White
        txtInvoiceEmail.ReadOnly = False

        txtDefaultAccount.Enabled = True
        txtDefaultAccount.BackColor = Color.White
        txtDefaultAccount.ReadOnly = False

        btnOK.Enabled = True

        ' Only controls whose type is exactly TextBox and whose name starts with txtheader get a
        ' caption, looked up under CREDITOR_CUSTOM_ plus the upper-case name.
        For Each Ctrl As Control In TabCustom.Controls
            If Ctrl.GetType().ToString = GetType(TextBox).ToString Then
                Dim Control As TextBox = Ctrl

                If (Ctrl.Name.ToLower().StartsWith("txtheader")) Then

                    Ctrl.Text = SharedSession.Session.Translate.GetText("CREDITOR_CUSTOM_" & Ctrl.Name.ToUpper)

                    ' A result of the form _KEY_ is treated as "no translation" and blanked. For
                    ' example, txtHeader1 looks up CREDITOR_CUSTOM_TXTHEADER1, and a returned
                    ' "_CREDITOR_CUSTOM_TXTHEADER1_" becomes "".
                    If Ctrl.Text = "_CREDITOR_CUSTOM_" & Ctrl.Name.ToUpper & "_" Then
                        Ctrl.Text = ""
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Turns editing on or off for the main groups, combos and buttons as one unit, and records the
    ''' value in _AlterData.
    ''' </summary>
    Private Sub CanAlterData(ByVal Value As Boolean)
        GrpCreditor.Enabled = Value
        grpAddress.Enabled = Value
        grpContact.Enabled = Value
        CboCur.Enabled = Value
        cboUser.Enabled = Value
        txtNote.Enabled = Value
        CboFlow.Enabled = Value
        CboFlow.ShowButtons = Value
        btnViewFlow.Visible = Value
        txtInvoiceEmail.Enabled = Value
        btnOK.Enabled = Value
        txtOcrString.Enabled = Value
        _AlterData = Value
    End Sub

#End Region

#Region "User Interface Events"

#Region "Text Fields"
    ''' <summary>
    ''' When the text cannot be converted to an Integer it is replaced with "-1"; text that
    ''' converts, such as "12", is left unchanged.
    ''' </summary>
    Private Sub txtPay_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPay.Leave
        Try
            Dim i As Integer = CInt(txtPay.Text)
        Catch ex As Exception
            txtPay.Text = "-1"
        End Try
    End Sub

#End Region

    Private Sub btnViewFlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewFlow.Click
        If CboFlow.SelectedItem IsNot Nothing Then
            ' A flow with an empty Guid stands for no flow, so there is nothing to open.
            If CboFlow.SelectedItem.Id = Guid.Empty Then
                ' Disabled flow container, ignore view click
                Exit Sub
            End If

            Dim FlowForm As New frmAddStepFlowProfile
            FlowForm.Initialize(CboFlow.SelectedItem)
            ' The profile dialog is modal, and the same flow is re-selected by id afterwards so
            ' the combo shows any changes made in the dialog.
            FlowForm.ShowDialog(Me)

            ' Reload previously selected flow
            If cboflow.SelectedItem Is Nothing Then CboFlow.SetSelectedById(Guid.Empty) Else CboFlow.SetSelectedById(CboFlow.SelectedItem.Id)
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The cache is cleared and onClose raised only when Save succeeds; a blank creditor number
        ' keeps the control open.
        If Save() Then
            Me.ctDocument.ClearCache()
            RaiseEvent onClose()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.ctDocument.ClearCache()
        RaiseEvent onClose()
    End Sub

    Private Sub CboFlow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFlow.Load

    End Sub

    ''' <summary>
    ''' The view button is shown only for a real flow; a Nothing item throws on .Id, is caught, and
    ''' hides the button too.
    ''' </summary>
    Private Sub CboFlow_SelectedChanged(ByVal Item As StepflowProfile) Handles CboFlow.SelectedChanged
        Try
            If Item.Id = Guid.Empty Then
                btnViewFlow.Visible = False
            Else
                btnViewFlow.Visible = True
            End If
        Catch ex As Exception
            btnViewFlow.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Binds the creditor's invoices and then shows only the columns listed as INBOX edit fields,
    ''' using translated headers.
    ''' </summary>
    Private Sub LoadInvoicesList()

        dg.DataSource = Nothing
        Dim ds As DataSet = SharedSession.Session.Creditors.GetInvoices(Cred)

        If Not ds Is Nothing Then
            dg.DataSource = ds.Tables(0)
            For Each col As DataGridViewColumn In dg.Columns
                col.Visible = False
            Next
            For Each F As InvoiceField In SharedSession.Session.Invoices.GetInvoiceEditFields("INBOX")
                If dg.Columns.Contains(F.ColumnName) Then

                    dg.Columns(F.ColumnName).HeaderText = SharedSession.Session.Translate.GetColumnText("STANDARD", F.ColumnName, F.ColumnName)
                    dg.Columns(F.ColumnName).Visible = True
                    Select Case F.ColumnType
                        ' Currency columns other than docid are right-aligned and formatted with
                        ' "N" number formatting.
                        Case Enumerations.enumColumnType.CURRENCY
                            If F.ColumnName.ToLower() <> "docid" Then
                                dg.Columns(F.ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                dg.Columns(F.ColumnName).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                dg.Columns(F.ColumnName).DefaultCellStyle.Format = "N"
                            End If
                        Case Else

                    End Select
                End If
            Next

            ' id and flowprofileid stay hidden even if they appear in the field list; dg_RowEnter
            ' still reads the Id cell.
            dg.Columns("id").Visible = False
            dg.Columns("flowprofileid").Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Invoices and split data are loaded only when their tab is selected and are reloaded on every
    ''' selection, so they always reflect the database.
    ''' </summary>
    Private Sub MyTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyTab.SelectedIndexChanged
        If MyTab.SelectedTab.Equals(TabInvoices) Then
            LoadInvoicesList()
        End If
        If MyTab.SelectedTab.Equals(Me.TabSplit) Then
            LoadIntercompanyAccounts()
            LoadSplits()
        End If
    End Sub


    ''' <summary>
    ''' Binds the intercompany accounts only when the stored procedure returns a first table with at
    ''' least one column and one row; otherwise the combo keeps its previous data.
    ''' </summary>
    Public Sub LoadIntercompanyAccounts()
        Dim IntercompanyAccountsDataSet As DataSet = SharedSession.Session.Invoices.ExecuteSp("p_InterCompanyAccounts_Get")
        If Not (IntercompanyAccountsDataSet Is Nothing) Then
            If (IntercompanyAccountsDataSet.Tables.Count > 0) Then

                Dim Account As DataTable = IntercompanyAccountsDataSet.Tables(0)
                If Not (Account Is Nothing) Then
                    If (Account.Columns.Count > 0) Then
                        If (Account.Rows.Count > 0) Then
                            cboInterCompanyAccount.DataSource() = Account
                            cboInterCompanyAccount.DisplayMember = "DisplayName"
                            cboInterCompanyAccount.ValueMember = "Id"
                            cboInterCompanyAccount.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
                            cboInterCompanyAccount.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                            ' Pre-selects the creditor's stored account. Captions are set on the
                            ' first two columns, so the result set must have at least two columns.
                            cboInterCompanyAccount.Value = Cred.IntercompanyAccount
                            cboInterCompanyAccount.DisplayLayout.Bands(0).Columns(0).Header.Caption = SharedSession.Session.Translate.GetText("InterAccountId")
                            cboInterCompanyAccount.DisplayLayout.Bands(0).Columns(1).Header.Caption = SharedSession.Session.Translate.GetText("InterAccountName")
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the country-code data source with the codes from the API and selects the creditor's
    ''' code; an empty code leaves the combo blank.
    ''' </summary>
    Private Sub SetupCountryCodeField()
        Dim countryCodes As List(Of CountryCode) = SharedSession.Session.ApiClient.GetCountryCodes()

        Dim countryList As New List(Of String)

        For Each countryCode As CountryCode In countryCodes
            countryList.Add(countryCode.Code)
        Next

        cboCountryCode.DataSource = countryList

        cboCountryCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        cboCountryCode.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        cboCountryCode.AlwaysInEditMode = True
        If cred.CountryCode = "" Then
            cboCountryCode.Value = ""
        Else
            cboCountryCode.Value = cred.CountryCode
        End If

        cboCountryCode.DisplayLayout.Bands(0).Columns(0).Header.Caption = SharedSession.Session.Translate.GetText("COUNTRY_CODE")

    End Sub

    Private Sub dg_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellContentClick

    End Sub

    ''' <summary>
    ''' Each row entered shows its document in the viewer by the row's Id cell; an empty grid is
    ''' skipped.
    ''' </summary>
    Private Sub dg_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dg.RowEnter
        If dg.Rows.Count = 0 Then Exit Sub
        ctDocument.ShowDocument(dg.Rows(e.RowIndex).Cells("Id").Value)
    End Sub

    ''' <summary>
    ''' Saves an edited custom header as an app translation for the current language under the same
    ''' key SetCaptions reads, so the next load shows the new text.
    ''' </summary>
    Private Sub txtHeader_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim CurControl As TextBox = sender
        SharedSession.Session.Translate.SaveAppTranslation(SharedSession.Session.Translate.Language, "CREDITOR_CUSTOM_" & CurControl.Name.ToUpper, CurControl.Text)

    End Sub

    Private Sub AddSplit_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles AddSplitBtn.Click
        ' Guid.Empty marks a new relation, with no split text yet.
        Dim AddForm = New frmAddSplitRelationCreditor(Guid.Empty, Me, "")
        AddForm.UserText.Text = SharedSession.Session.Translate.GetText("USER")
        AddForm.ShowDialog()
    End Sub

    Private Sub SplitList_User_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles SplitList_Kreditor.MouseDoubleClick
        ' Needs a selected item; sub-items 0 to 3 are user, flow, split text and relation id, in
        ' the order LoadSplits added them.
        Dim SplitText = SplitList_Kreditor.SelectedItems(0).SubItems(2).Text
        Dim EditForm = New frmAddSplitRelationCreditor(Guid.Parse(SplitList_Kreditor.SelectedItems(0).SubItems(3).Text), Me, SplitText)
        EditForm.UserText.Text = SharedSession.Session.Translate.GetText("USER")
        EditForm.AddBtn.Text = SharedSession.Session.Translate.GetText("OK")
        EditForm.UserCombo.Text = SplitList_Kreditor.SelectedItems(0).SubItems(0).Text
        EditForm.FlowCombo.Text = SplitList_Kreditor.SelectedItems(0).SubItems(1).Text
        EditForm.SplitTextBox.Text = SplitText
        EditForm.ShowDialog()
    End Sub

    Private Sub DeleteSplit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteSplitBtn.Click
        If SplitList_Kreditor.SelectedItems.Count > 0 Then
            ' Asks for confirmation, showing the split text from sub-item 2.
            Dim result As Integer = MessageBox.Show("Do you want to delete the split: " & SplitList_Kreditor.SelectedItems(0).SubItems(2).Text, SharedSession.Session.Translate.GetText("DELETE"), MessageBoxButtons.YesNo)

            If result = DialogResult.Yes Then
                ' The relation is deleted by the id in sub-item 3 and then removed from the list
                ' directly, without reloading.
                SharedSession.Session.Users.deleteSplitRelation(Guid.Parse(SplitList_Kreditor.SelectedItems(0).SubItems(3).Text))
                SplitList_Kreditor.SelectedItems(0).Remove()
            End If
        End If
    End Sub

    Private Sub SplitList_Kreditor_ColumnWidthChanging(ByVal sender As Object, ByVal e As ColumnWidthChangingEventArgs) Handles SplitList_Kreditor.ColumnWidthChanging
        ' Resizing the id column (index 3) is cancelled, so it keeps its designed width.
        If e.ColumnIndex = 3 Then
            e.NewWidth = SplitList_Kreditor.Columns(e.ColumnIndex).Width
            e.Cancel = True
        End If
    End Sub

    Private Sub IsSplitCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles IsSplitCheckBox.CheckedChanged

    End Sub

    ''' <summary>
    ''' Shows or hides the split tab as the box is ticked; a re-added tab goes to the end of the tab
    ''' row.
    ''' </summary>
    Private Sub IsSplitCheckBox_Click(sender As Object, e As EventArgs) Handles IsSplitCheckBox.Click

        If IsSplitCheckBox.Checked Then
            MyTab.TabPages.Add(TabSplit)
        Else
            MyTab.TabPages.Remove(TabSplit)
        End If
    End Sub

    Private Sub LblAddr1_Click(sender As Object, e As EventArgs) Handles lblAddr1.Click

    End Sub

    Private Sub CboCountryCode_Leave(sender As Object, e As EventArgs) Handles cboCountryCode.Leave
        'Validates that the inputed country code is within the list.
        Dim comboBox As Infragistics.Win.UltraWinGrid.UltraCombo = sender
        ' Text that does not match a list item is cleared, so Save stores an empty country code
        ' instead of an unknown one.
        If (Not (comboBox.IsItemInList(comboBox.Text.Trim()))) Then
            cboCountryCode.Value = ""
            cboCountryCode.Text = ""
        End If
    End Sub

#End Region

End Class
