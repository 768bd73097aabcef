/*
 * Shows one creditor record across tabs and writes the edits back. Initialize(Guid) loads the
 * record through the Creditors library and passes it to Initialize(CreditorInfo). That overload
 * copies the record into the fields, decides whether split features are shown, fills the combos
 * and captions, and applies permissions. Initialize_display then removes tabs according to
 * database type and permissions. The invoice and split tabs load their data each time they are
 * selected. Save validates the creditor number, copies every field back into Cred and stores it.
 * OK (after a successful save) and Cancel both clear the document cache and raise onClose.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Syveza.BFOnline.Library;
using Syveza.BFOnline.Library.DTO;
using System.Data.SqlClient;

namespace BFOnline.Creditor
{
    public partial class CreditorControl : UserControl
    {
        /// <summary>
        /// Holds the last value passed to CanAlterData. In this file it is only written there.
        /// </summary>
        bool _AlterData = true;
        /// <summary>
        /// Set to true only when the customer uses split and the user has execute on
        /// SPLITINVOISEVIEW. Save stores IsSplit from the checkbox only when this is true, and
        /// stores false otherwise.
        /// </summary>
        private bool _UseSplit = false;
        /// <summary>
        /// Set in Initialize from a configuration key. When true, the split tab is kept and only
        /// its list is hidden; when false, the tab may be removed.
        /// </summary>
        private bool _UsesPleo = false;
        /// <summary>
        /// The record being edited. It stays null until Initialize runs, and Save creates a new
        /// record with a fresh id if it is still null.
        /// </summary>
        private CreditorInfo Cred = null;
        /// <summary>
        /// Created once per control, bound to the shared session at construction.
        /// </summary>
        private Creditors _credLib = new Creditors(Syveza.SharedSession.Session);

        /// <summary>
        /// Raised by OK after a successful save and by Cancel. The event is invoked directly, so
        /// the host must attach a handler before either button can be clicked.
        /// </summary>
        public event EventHandler onClose;

        /// <summary>
        /// After Save this returns the same object that was stored, including the generated id of a
        /// newly created creditor.
        /// </summary>
        public CreditorInfo Creditor
        {
            get { return Cred; }
        }

        public CreditorControl()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Initializes the custom fields control before the record is loaded, so the VendorNo set
        /// later lands on a ready control. The document viewer then gets a fresh id, and the
        /// display rules run once more at the end.
        /// </summary>
        public void Initialize(Guid Id)
        {
            try
            {
                customFields.Initialize();
                Initialize(_credLib.Item(Id));
                ctDocument.Initialize(Guid.NewGuid());
                Initialize_display();
            }
            catch (Exception) { throw; }
        }

        /// <summary>
        /// cred must not be null: Cred.IsSplit and Cred.CreditorNumber are read below without a
        /// check. LoadCreditor reports its own exceptions and does not rethrow them.
        /// </summary>
        public void Initialize(CreditorInfo cred)
        {
            // Intialize
            this.Cred = cred;
            this.LoadCreditor();

            /* KALD KUN, HVIS KUNDEN BRUGER SPLIT */
            bool customerUsesSplit = Syveza.SharedSession.Session.Users.CustomerUsesSplit();
            // _UsesPleo becomes true exactly when the key's value is the string "0". Any other
            // value gives false.
            _UsesPleo = (Syveza.SharedSession.Session.Configuration.GetKeyValue("PLEO_UPLOAD_USE") == "0") ? _UsesPleo = true : _UsesPleo = false;
            bool canViewSplit = Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("SPLITINVOISEVIEW").Execute;

            // Split features need both conditions. The list is loaded right away so that it is
            // filled even before the split tab is selected.
            if (customerUsesSplit && canViewSplit)
            {
                _UseSplit = true;
                LoadSplits();
            }

            // When _UsesPleo is false, the split tab is removed if split is unavailable or if this
            // creditor is not flagged IsSplit. The checkbox is hidden only in the first case. When
            // _UsesPleo is true, the tab stays and only the list is hidden.
            if (!_UsesPleo)
            {
                if (!_UseSplit)
                {
                    IsSplitCheckBox.Visible = false;
                    MyTab.TabPages.Remove(TabSplit);
                }
                // A creditor without IsSplit starts without the tab. IsSplitCheckBox_Click adds it
                // back when the box is checked.
                if (!Cred.IsSplit)
                    MyTab.TabPages.Remove(TabSplit);
            }
            else
            {
                SplitList_Kreditor.Visible = false;
            }

            //Initialize controls
            cboUser.LoadUsers(true);
            CboCur.Initialize();
            SetCaptions();
            CboFlow.Initialize();

            // The default user combo is always hidden here. Save still reads
            // cboUser.SelectedUserName, so the login selected by LoadCreditor is written back
            // unchanged.
            cboUser.Visible = false;
            lblDefUser.Visible = false;
            CboFlow.Enabled = true;
            txtOcrString.Enabled = true;
            
            // The view button starts enabled only when a flow is selected. CboFlow_SelectedChanged
            // later drives its visibility.
            if (CboFlow.SelectedItem != null)
            {
                btnViewFlow.Enabled = true;
            }
            else
            {
                btnViewFlow.Enabled = false;
            }

            // Ties the custom fields tab to this creditor's number.
            customFields.VendorNo = Cred.CreditorNumber;
            // Replaces the country code list set in LoadCreditor with the codes returned by the
            // API, then reselects Cred.CountryCode.
            SetupCountryCodeField();
            Initialize_display();
        }

        /// <summary>
        /// Returns false without writing anything when the creditor number is blank or already
        /// used. Otherwise it copies every field into Cred, stores it, saves the custom fields and
        /// returns true.
        /// </summary>
        public bool Save()
        {
            // Whitespace-only input counts as blank, but the number itself is stored untrimmed
            // further down.
            if (txtNo.Text.Trim().Length == 0)
            {
                MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("CREDITOR_MUST_FILL"), Syveza.SharedSession.Session.Translate.GetText("CREDITOR_ADD"), MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return false;
            }

            // A new record gets its id before the duplicate check. That check excludes the
            // record's own id, so an existing creditor can be saved under its unchanged number.
            if (Cred == null)
            {
                Cred = new CreditorInfo();
                Cred.id = Guid.NewGuid();

            }
            var CredList = _credLib.getCreditors();
            // Compares case-insensitively through ToLower. For example, typing "k100" while
            // another creditor with a different id has "K100" shows the warning and returns false.
            if (CredList.Where(x => x.CreditorNumber.ToLower() == txtNo.Text.ToLower() && x.id != Cred.id).Any())
            {
                MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("CREDITORNUMBER_ALREADY_EXSIST"), Syveza.SharedSession.Session.Translate.GetText("WARNING"));
                return false;
            }
            else
            {

                Cred.Name = txtName.Text;
                Cred.CreditorNumber = txtNo.Text;
                Cred.CVR = txtCVR.Text;
                Cred.WebSite = txtWebSite.Text;

                // Only text made entirely of number characters is parsed. Text such as "-1", which
                // txtPay_Leave writes for invalid input, contains '-' and is stored as -1.
                if (txtPay.Text.All((
                                        c => Char.IsNumber(c))))
                    Cred.PaymentDays = Convert.ToInt32(txtPay.Text);
                else
                    Cred.PaymentDays = -1;

                Cred.PhoneNumber = txtPhone.Text;
                Cred.Address1 = txtAdr1.Text;
                Cred.Address2 = txtAdr2.Text;
                Cred.ZipCode = txtZip.Text;
                Cred.City = txtCity.Text;
                Cred.Country = txtCountry.Text;
                // A null combo value is stored as an empty string. The intercompany account below
                // follows the same rule.
                if (cboCountryCode.Value == null)
                    Cred.CountryCode = "";
                else
                    Cred.CountryCode = cboCountryCode.Value.ToString();
                Cred.ContactName = txtConName.Text;
                Cred.ContactPhone = txtConPhone.Text;
                Cred.ContactEmail = txtConEmail.Text;
                Cred.Note = txtNote.Text;
                Cred.CurrencyCode = CboCur.CurrencyCode;
                Cred.DefaultUserName = cboUser.SelectedUserName;
                Cred.FlowProfileId = CboFlow.SelectedId;
                // The invoice email, default account and OCR string are trimmed before storing.
                // The other text fields are stored as typed.
                Cred.InvoiceEmail = txtInvoiceEmail.Text.Trim();
                Cred.DefaultAccount = txtDefaultAccount.Text.Trim();
                Cred.OCRString = txtOcrString.Text.Trim();
                Cred.AccountNumber = txtAccountNumber.Text;
                Cred.SWIFT_BIC = txtSWIFT_BIC.Text;

                // Without split access IsSplit is always written as false, whatever the hidden
                // checkbox shows.
                if (_UseSplit)
                    Cred.IsSplit = IsSplitCheckBox.Checked;
                else
                    Cred.IsSplit = _UseSplit;
                Cred.IsMatch = chkIsMatch.Checked;
                if (cboInterCompanyAccount.Value == null)
                    Cred.IntercompanyAccount = "";
                else
                    Cred.IntercompanyAccount = cboInterCompanyAccount.Value.ToString();

                // The creditor is stored before the custom fields, which are saved against the
                // creditor number just stored.
                _credLib.Save(Cred);

                // The custom fields are saved under Cred.CreditorNumber, which equals txtNo.Text
                // as copied above.
                customFields.SaveData(Cred.CreditorNumber);

                return true;
            }
        }

        #region Split

        /// <summary>
        /// Clears the split list and refills it from the first table of the returned data set. A
        /// configuration value of "0" for SPLIT_ALL_FLOWS selects the V2 query; any other value
        /// selects the other query.
        /// </summary>
        public void LoadSplits()
        {
            SplitList_Kreditor.Items.Clear();
            DataSet dtSplits;
            if (Syveza.SharedSession.Session.Configuration.GetKeyValue("SPLIT_ALL_FLOWS") == "0")
                dtSplits = _credLib.getSplitsByCreditorNo_V2(Cred.CreditorNumber);
            else 
                dtSplits = _credLib.getSplitsByCreditorNo(Cred.CreditorNumber);


            // A null data set leaves the list empty, since it was cleared above.
            if (dtSplits != null)
            {
                if (dtSplits.Tables[0] != null)
                {

                    // Columns 0 to 3 of each row fill the user, flow, split text and hidden id
                    // columns. Column 4 only decides the row colour.
                    foreach (DataRow row in dtSplits.Tables[0].Rows)
                    {
                        if (row != null | !row.ToString().Equals(""))
                        {
                            if (row.ItemArray[0] != ("") && row.ItemArray[1] != ("") && row.ItemArray[2] != (""))
                            {
                                // Rows whose fifth column is empty get the reddish background set
                                // below.
                                if (row.ItemArray[4].ToString() == String.Empty)
                                {
                                    // The fourth value goes into the zero-width Split_ID column.
                                    // The double-click and delete handlers parse it back as a
                                    // Guid.
                                    var newrow = new ListViewItem(new string[] { row.ItemArray[0].ToString(), row.ItemArray[1].ToString(), row.ItemArray[2].ToString(), row.ItemArray[3].ToString() });
                                    newrow.BackColor = Color.FromArgb(1, 255, 153, 153);
                                    SplitList_Kreditor.Items.Add(newrow);
                                }
                                else
                                    SplitList_Kreditor.Items.Add(new ListViewItem(new string[] { row.ItemArray[0].ToString(), row.ItemArray[1].ToString(), row.ItemArray[2].ToString(), row.ItemArray[3].ToString() }));
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Set displaynames
        /// </summary>
        private void SetCaptions()
        {
            // Replaces the designer placeholder captions with translated texts, then applies edit
            // rights.
            IsSplitCheckBox.Text = Syveza.SharedSession.Session.Translate.GetText("SPLIT_INVOICE");
            btnOK.Text = Syveza.SharedSession.Session.Translate.GetText("OK");
            btnCancel.Text = Syveza.SharedSession.Session.Translate.GetText("CANCEL");
            
            lblName.Text = Syveza.SharedSession.Session.Translate.GetText("NAME"); ;
            lblCredNo.Text = Syveza.SharedSession.Session.Translate.GetText("CRED_NO"); ;
            lblCVR.Text = Syveza.SharedSession.Session.Translate.GetText("CVR"); ;
            lblWebsite.Text = Syveza.SharedSession.Session.Translate.GetText("WEBSITE");
            lblPayment.Text = Syveza.SharedSession.Session.Translate.GetText("CRED_PAYDAYS")  ;
            lblPhone.Text = Syveza.SharedSession.Session.Translate.GetText("PHONE");
            lblAddr1.Text = Syveza.SharedSession.Session.Translate.GetText("ADDRESS1"); ;
            lblAddr2.Text = Syveza.SharedSession.Session.Translate.GetText("ADDRESS2"); ;
            lblZip.Text = Syveza.SharedSession.Session.Translate.GetText("ZIPCODE"); ;
            lblCity.Text = Syveza.SharedSession.Session.Translate.GetText("CITY"); ;
            lblConName.Text = Syveza.SharedSession.Session.Translate.GetText("NAME");
            lblConPhone.Text = Syveza.SharedSession.Session.Translate.GetText("PHONE");
            lblConEmail.Text = Syveza.SharedSession.Session.Translate.GetText("EMAIL"); ;
            GrpCreditor.Text = Syveza.SharedSession.Session.Translate.GetText("CREDITOR"); ;
            grpAddress.Text = Syveza.SharedSession.Session.Translate.GetText("ADDRESS"); ;
            grpContact.Text = Syveza.SharedSession.Session.Translate.GetText("CONTACT_PERSON"); ;
            lblCurrency.Text = Syveza.SharedSession.Session.Translate.GetText("CURRENCY"); ;
            lblDefUser.Text = Syveza.SharedSession.Session.Translate.GetText("USERLOGIN"); ;
            TabPage1.Text = Syveza.SharedSession.Session.Translate.GetText("CREDITOR"); ;
            TabPage2.Text = Syveza.SharedSession.Session.Translate.GetText("FLOW"); ;
            TabInvoices.Text = Syveza.SharedSession.Session.Translate.GetText("INVOICES"); ;
            lblFlow.Text = Syveza.SharedSession.Session.Translate.GetText("FLOW"); ;
            lblFlowMail.Text = Syveza.SharedSession.Session.Translate.GetText("EMAIL"); ;
            lblDefaultAccount.Text = Syveza.SharedSession.Session.Translate.GetText("ACCOUNT"); ;
            lblOcrString.Text = Syveza.SharedSession.Session.Translate.GetText("OCR"); ;
            // This configuration flag controls whether OK is visible and whether the note is shown
            // read-only and tinted.
            var CreditorEdit = Syveza.SharedSession.Session.Configuration.VisibleButtons.btnEditCreditor;

            TabCustom.Text = Syveza.SharedSession.Session.Translate.GetText("CUSTOM_FIELDS");
            btnOK.Visible = CreditorEdit;
            TabInvoices.Text = Syveza.SharedSession.Session.Translate.GetText("INVOICES");
            lblInterCompanyAccount.Text = Syveza.SharedSession.Session.Translate.GetText("SPLIT_CRED_INTERACCOUNT");
            lblInterCompanyAccountDesc.Text = Syveza.SharedSession.Session.Translate.GetText("SPLIT_CRED_INTERACCOUNTDESC");
            lblCountry.Text = Syveza.SharedSession.Session.Translate.GetText("CONTACT_COUNTRY");
            lblCountryCode.Text = Syveza.SharedSession.Session.Translate.GetText("COUNTRY_CODE");
            lblAccountNumber.Text = Syveza.SharedSession.Session.Translate.GetText("ACCOUNTNUMBER");
            lblSWIFT_BIC.Text = Syveza.SharedSession.Session.Translate.GetText("SWIFT_BIC");

            this.TabPayment.Text = Syveza.SharedSession.Session.Translate.GetText("PAYMENT_INFO");
            this.lblSwiftDescription.Text = Syveza.SharedSession.Session.Translate.GetText("CREDITOR_SWIFT_DESCRIPTION");
            this.lblAccountNumberDescription.Text = Syveza.SharedSession.Session.Translate.GetText("CREDITOR_ACCOUNTNUMBER_DESCRIPTION");
            this.chkIsMatch.Text = Syveza.SharedSession.Session.Translate.GetText("CREDITOR_IS_MATCH");

            if (!CreditorEdit)
            {
                txtNote.ReadOnly = true;
                txtNote.BackColor = Color.LightSteelBlue;
                txtNote.ForeColor = Color.Black;
            }

            foreach (Control C in this.Controls)
            {
                if (C.GetType().ToString().ToLower().EndsWith("groupbox"))
                {
                    foreach (Control c1 in C.Controls)
                    {
                        if (c1.GetType().ToString().ToLower().EndsWith("textbox"))
                        {
                            if (!CreditorEdit)
                            {
                                var txt = (TextBox)c1;
                                txt.ReadOnly = true;
                                txt.BackColor = Color.LightSteelBlue;
                                txt.ForeColor = Color.Black;
                            }
                        }
                    }
                }
            }

            TabSplit.Text = Syveza.SharedSession.Session.Translate.GetText("SPLIT");
            AddSplitBtn.Text = Syveza.SharedSession.Session.Translate.GetText("ADD");
            DeleteSplitBtn.Text = Syveza.SharedSession.Session.Translate.GetText("DELETE");

            // The lines after this call re-enable the flow combo, invoice email, default account
            // and OK button. Those stay usable even without CREDITORS write permission.
            // btnOK.Visible still follows CreditorEdit, and txtOcrString keeps the value set here.
            CanAlterData(Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("CREDITORS").Write);

            CboFlow.Enabled = true;
            CboFlow.ShowButtons = true;
            txtInvoiceEmail.Enabled = true;
            txtInvoiceEmail.BackColor = Color.White;
            txtInvoiceEmail.ReadOnly = false;
            txtDefaultAccount.Enabled = true;
            txtDefaultAccount.BackColor = Color.White;
            txtDefaultAccount.ReadOnly = false;

            btnOK.Enabled = true;

            foreach (Control C in TabCustom.Controls)
            {
                if (C.GetType().ToString() == typeof(TextBox).ToString())
                {
                    if (C.Name.ToLower().StartsWith("txtheader"))
                    {
                        C.Text = Syveza.SharedSession.Session.Translate.GetText("CREDITOR_CUSTOM_" + C.Name.ToUpper());
                        // A translation equal to the key wrapped in underscores is cleared, so the
                        // header is left blank rather than showing the key.
                        if (C.Text == ("_CREDITOR_CUSTOM_" + C.Name.ToUpper() + "_"))
                            C.Text = "";
                    }
                }
            }
        }
        /// <summary>
        /// Can alter data
        /// </summary>
        /// <param name="Value"></param>
        private void CanAlterData(bool Value)
        {
            // Disabling a group box disables every field inside it, so three assignments cover the
            // creditor, address and contact fields.
            GrpCreditor.Enabled = Value;
            grpAddress.Enabled = Value;
            grpContact.Enabled = Value;
            CboCur.Enabled = Value;
            cboUser.Enabled = Value;
            txtNote.Enabled = Value;
            CboFlow.Enabled = Value;
            CboFlow.ShowButtons = Value;
            btnViewFlow.Visible = Value;
            txtInvoiceEmail.Enabled = Value;
            btnOK.Enabled = Value;
            txtOcrString.Enabled = Value;
            _AlterData = Value;
        }
        /// <summary>
        /// Validate that user enter valid data
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtPay_Leave(object sender, EventArgs e)
        {
            // Convert.ToInt32 accepts a leading sign, so "-5" stays, while "abc" or "" becomes
            // "-1". Save then stores both "-5" and "-1" as -1, because '-' is not a number
            // character.
            try
            {
                int Days = Convert.ToInt32(txtPay.Text);
            }
            catch (Exception)
            {
                txtPay.Text = "-1";
            }
        }

        /// <summary>
        /// Opens the flow profile editor for the selected flow; a selection with an empty id does
        /// nothing. Reselecting by id afterwards refreshes the combo, or resets it to the empty id
        /// when the selection is gone.
        /// </summary>
        private void btnViewFlow_Click(object sender, EventArgs e)
        {
            if (CboFlow.SelectedItem != null)
            {
                if (CboFlow.SelectedItem.Id == Guid.Empty) return;
                var addFlowDialog = new Syveza.BFOnline.Controls.frmAddStepFlowProfile();
                addFlowDialog.Initialize(CboFlow.SelectedItem);
                addFlowDialog.ShowDialog(this);
                if (CboFlow.SelectedItem != null)
                    CboFlow.SetSelectedById(CboFlow.SelectedItem.Id);
                else
                    CboFlow.SetSelectedById(Guid.Empty);
            }
        }
        #endregion
        #region Event handlers
        /// <summary>
        /// When Save returns false, the dialog stays open and onClose is not raised.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            if (Save())
            {
                ctDocument.ClearCache();
                // The host reads OK as "saved" (CreditorsControl.BtnAdd_Click searches the new name).
                ParentForm.DialogResult = DialogResult.OK;
                onClose(this, new EventArgs());
            }
        }

        /// <summary>
        /// Nothing is saved. Edits already copied into Cred by an earlier failed Save remain in
        /// that object.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            ctDocument.ClearCache();
            onClose(this, new EventArgs());
        }

        /// <summary>
        /// Binds the first table, hides every column, then shows only the INBOX edit fields that
        /// exist in the table. Numeric fields other than docid are right-aligned and use format
        /// "N". For example, 1234.5 is shown as 1,234.50 under an en-US culture.
        /// </summary>
        private void LoadInvoicesList()
        {
            dg.DataSource = null;
            var ds = _credLib.GetInvoices(Cred);
            if (ds != null)
            {
                dg.DataSource = ds.Tables[0];

                // Hide all columns
                foreach (DataGridViewColumn dc in dg.Columns) dc.Visible = false;

                // Show only the columns read from edit field list
                foreach (var field in Syveza.SharedSession.Session.Invoices.GetInvoiceEditFields("INBOX"))
                {
                    if (dg.Columns.Contains(field.ColumnName))
                    {
                        dg.Columns[field.ColumnName].HeaderText = Syveza.SharedSession.Session.Translate.GetColumnText("STANDARD", field.ColumnName, field.ColumnName);
                        dg.Columns[field.ColumnName].Visible = true;

                        // Number format configuration
                        switch (field.ColumnType)
                        {
                            case Syveza.Enumerations.enumColumnType.NUMERIC:
                                if (field.ColumnName.ToLower() != "docid")
                                {
                                    dg.Columns[field.ColumnName].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                                    dg.Columns[field.ColumnName].HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight;
                                    dg.Columns[field.ColumnName].DefaultCellStyle.Format = "N";
                                }
                                break;
                        }
                    }
                }

                // These stay hidden even if the field list names them. The Id column is still read
                // by dg_RowEnter, and DataGridView column names are matched case-insensitively.
                dg.Columns["id"].Visible = false;
                dg.Columns["flowprofileid"].Visible = false;
            }
        }

        /// <summary>
        /// Both data loads run again on every selection of their tab, so the lists show current
        /// server data each time.
        /// </summary>
        private void MyTab_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (MyTab.SelectedTab.Equals(TabInvoices))
                LoadInvoicesList();

            if (MyTab.SelectedTab.Equals(TabSplit))
            {
                LoadIntercompanyAccounts();
                LoadSplits();
            }
        }

        /// <summary>
        /// Binds the accounts only when the procedure returns at least one row. The code then reads
        /// band columns 0 and 1, so the result needs at least two columns, Id and DisplayName. The
        /// current value is taken from Cred.IntercompanyAccount.
        /// </summary>
        public void LoadIntercompanyAccounts()
        {
            DataSet ds = Syveza.SharedSession.Session.Invoices.ExecuteSp("p_InterCompanyAccounts_Get", (SqlParameter[])null);
            if (ds != null && ds.Tables.Count > 0)
            {
                DataTable accounts = ds.Tables[0];
                if (accounts != null && accounts.Columns.Count > 0 && accounts.Rows.Count > 0)
                {
                    cboInterCompanyAccount.DataSource = accounts;
                    cboInterCompanyAccount.DisplayMember = "DisplayName";
                    cboInterCompanyAccount.ValueMember = "Id";
                    cboInterCompanyAccount.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
                    cboInterCompanyAccount.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns;
                    cboInterCompanyAccount.Value = Cred.IntercompanyAccount;
                    cboInterCompanyAccount.DisplayLayout.Bands[0].Columns[0].Header.Caption = Syveza.SharedSession.Session.Translate.GetText("InterAccountId");
                    cboInterCompanyAccount.DisplayLayout.Bands[0].Columns[1].Header.Caption = Syveza.SharedSession.Session.Translate.GetText("InterAccountName");
                }
            }
        }

        /// <summary>
        /// Binds a plain list of code strings, so the combo has one column, whose caption is set
        /// last. An empty stored code selects the empty value.
        /// </summary>
        private void SetupCountryCodeField()
        {
            List<Syveza.BFOnline.Library.DTO.CountryCode> countryCodes = Syveza.SharedSession.Session.ApiClient.GetCountryCodes();

            List<string> strList = new List<string>();
            foreach (Syveza.BFOnline.Library.DTO.CountryCode countryCode in countryCodes) { strList.Add(countryCode.Code); }
            cboCountryCode.DataSource = strList;

            cboCountryCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
            cboCountryCode.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns;
            cboCountryCode.AlwaysInEditMode = true;


            if (Cred.CountryCode == "") cboCountryCode.Value = "";
            else cboCountryCode.Value = Cred.CountryCode;
            cboCountryCode.DisplayLayout.Bands[0].Columns[0].Header.Caption = Syveza.SharedSession.Session.Translate.GetText("COUNTRY_CODE");
        }

        #endregion
        #region Private methods
        /// <summary>
        /// Shows the document whose Guid is in the entered row's Id cell. That cell must hold a
        /// Guid, or the cast throws.
        /// </summary>
        private void dg_RowEnter(object sender, DataGridViewCellEventArgs e)
        {
            if (dg.Rows.Count == 0) return;

            ctDocument.ShowDocument((Guid)dg.Rows[e.RowIndex].Cells["Id"].Value);
        }

        /// <summary>
        /// Stores the box text as the current language's translation for CREDITOR_CUSTOM_ plus the
        /// upper-cased box name. This is the same key SetCaptions reads.
        /// </summary>
        private void txtHeader_Leave(object sender, EventArgs e)
        {
            TextBox txt = (TextBox)sender;
            Syveza.SharedSession.Session.Translate.SaveAppTranslation(Syveza.SharedSession.Session.Translate.Language, ("CREDITOR_CUSTOM_" + txt.Name.ToUpper()), txt.Text);
        }

        /// <summary>
        /// new Guid() is Guid.Empty, and the split text is empty, so the form opens with no
        /// existing relation. The form receives this control as its second argument.
        /// </summary>
        private void AddSplit_Click_1(object sender, EventArgs e)
        {
            AddSplitRelationCreditorForm addSplitRelationCreditorForm = new AddSplitRelationCreditorForm(new Guid(), this, "");
            addSplitRelationCreditorForm.UserText.Text = Syveza.SharedSession.Session.Translate.GetText("USER");
            addSplitRelationCreditorForm.ShowDialog();
        }

        /// <summary>
        /// Needs a selected item: SelectedItems[0] is read without a count check. The form is
        /// prefilled from sub-items 0 to 2 and receives the hidden id from sub-item 3.
        /// </summary>
        private void SplitList_User_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            var SplitText = SplitList_Kreditor.SelectedItems[0].SubItems[2].Text;
            AddSplitRelationCreditorForm addSplitRelationCreditorForm = new AddSplitRelationCreditorForm(new Guid(SplitList_Kreditor.SelectedItems[0].SubItems[3].Text), this, SplitText);
            addSplitRelationCreditorForm.UserText.Text = Syveza.SharedSession.Session.Translate.GetText("USER");
            addSplitRelationCreditorForm.AddBtn.Text = Syveza.SharedSession.Session.Translate.GetText("OK");
            addSplitRelationCreditorForm.UserCombo.Text = SplitList_Kreditor.SelectedItems[0].SubItems[0].Text;
            addSplitRelationCreditorForm.FlowCombo.Text = SplitList_Kreditor.SelectedItems[0].SubItems[1].Text;
            addSplitRelationCreditorForm.SplitTextBox.Text = SplitText;
            addSplitRelationCreditorForm.ShowDialog();
        }

        /// <summary>
        /// After the user confirms, the relation is deleted by the id in the hidden column. Only
        /// the list item is removed, so the list is not reloaded.
        /// </summary>
        private void DeleteSplit_Click(object sender, EventArgs e)
        {
            if (SplitList_Kreditor.SelectedItems.Count > 0)
            {
                DialogResult msgResult = MessageBox.Show("Do you want to delete the split: " + SplitList_Kreditor.SelectedItems[0].SubItems[2].Text, Syveza.SharedSession.Session.Translate.GetText("DELETE"), MessageBoxButtons.YesNo);
                if (msgResult == DialogResult.Yes)
                {
                    Syveza.SharedSession.Session.Users.deleteSplitRelation(new Guid(SplitList_Kreditor.SelectedItems[0].SubItems[3].Text));
                    SplitList_Kreditor.SelectedItems[0].Remove();
                }
            }
        }

        /// <summary>
        /// Keeps the hidden split id column from being resized
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void SplitList_Kreditor_ColumnWidthChanging(object sender, ColumnWidthChangingEventArgs e)
        {
            // Column 3 is Split_ID, which the designer sets to width 0. Cancelling the resize
            // keeps the column hidden.
            if (e.ColumnIndex == 3)
            {
                e.NewWidth = SplitList_Kreditor.Columns[e.ColumnIndex].Width;
                e.Cancel = true;
            }
        }
        /// <summary>
        /// Show or hide the split tab depending on the checkbox
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void IsSplitCheckBox_Click(object sender, EventArgs e)
        {
            // Adds TabSplit at the end of the tab list, so its position can differ from where it
            // started.
            if (IsSplitCheckBox.Checked)
                MyTab.TabPages.Add(TabSplit);
            else
                MyTab.TabPages.Remove(TabSplit);
        }

        /// <summary>
        /// Text not found in the combo's list is cleared. For example, "XX" that is not among the
        /// API codes becomes empty, and Save then stores "".
        /// </summary>
        private void CboCountryCode_Leave(object sender, EventArgs e)
        {
            Infragistics.Win.UltraWinGrid.UltraCombo cbo = (Infragistics.Win.UltraWinGrid.UltraCombo)sender;

            if (!cbo.IsItemInList(cbo.Text.Trim()))
            {
                cboCountryCode.Value = "";
                cboCountryCode.Text = "";
            }
        }

        /// <summary>
        /// An empty flow id hides the button. So does any exception, such as a null Item, which
        /// ends in the catch.
        /// </summary>
        private void CboFlow_SelectedChanged(Syveza.Entities.StepflowProfile Item)
        {
            try
            {
                if (Item.Id == Guid.Empty)
                    btnViewFlow.Visible = false;
                else
                    btnViewFlow.Visible = true;
            }
            catch (Exception) { btnViewFlow.Visible = false; }
        }
        #endregion
        #region Private methods
        /// <summary>
        /// Load creditor's data to fields
        /// </summary>
        private void LoadCreditor()
        {
            // Any exception is reported and swallowed, so fields after the failing line keep their
            // previous values.
            try
            {
                txtName.Text = Cred.Name;
                txtNo.Text = Cred.CreditorNumber;
                txtCVR.Text = Cred.CVR;
                txtWebSite.Text = Cred.WebSite;
                txtPay.Text = Cred.PaymentDays.ToString();
                txtPhone.Text = Cred.PhoneNumber;
                txtAdr1.Text = Cred.Address1;
                txtAdr2.Text = Cred.Address2;
                txtZip.Text = Cred.ZipCode;
                txtCity.Text = Cred.City;
                txtCountry.Text = Cred.Country;
                txtConName.Text = Cred.ContactName;
                txtConPhone.Text = Cred.ContactPhone;
                txtConEmail.Text = Cred.ContactEmail;
                txtNote.Text = Cred.Note;
                // Null codes and logins are passed on as empty strings.
                CboCur.SetSelectedByCode(Cred.CurrencyCode ?? "");
                cboUser.SetSelectedByLogin(Cred.DefaultUserName ?? "");
                CboFlow.SetSelectedById(Cred.FlowProfileId);
                txtInvoiceEmail.Text = Cred.InvoiceEmail;
                txtDefaultAccount.Text = Cred.DefaultAccount;
                txtOcrString.Text = Cred.OCRString;
                // This five-entry list is only temporary: Initialize later replaces it through
                // SetupCountryCodeField.
                var countryCodes = new List<KeyValuePair<string, string>>();
                countryCodes.Add(new KeyValuePair<string, string>("DK", "Danmark"));
                countryCodes.Add(new KeyValuePair<string, string>("GB", "England"));
                countryCodes.Add(new KeyValuePair<string, string>("DE", "Tyskland"));
                countryCodes.Add(new KeyValuePair<string, string>("US", "USA"));
                countryCodes.Add(new KeyValuePair<string, string>("SE", "Sverige"));
                this.cboCountryCode.DataSource = countryCodes;
                this.cboCountryCode.SelectedText = Cred.CountryCode;

                IsSplitCheckBox.Checked = Cred.IsSplit;
                this.chkIsMatch.Checked = Cred.IsMatch;
				
                this.txtAccountNumber.Text = Cred.AccountNumber;
                this.txtSWIFT_BIC.Text = Cred.SWIFT_BIC;
            }
            catch (Exception ex)
            {
                Syveza.SharedSession.Session.Exceptions.Report("CreditorControl.LoadCreditor():" + ex.Message, ex);
            }
        }
        #endregion

        /// <summary>
        /// Removes tabs by their designer name. A CONTRACTARCHIVE database loses the invoices, flow
        /// and custom tabs and the payment days field. Missing SHOWVENDORINVOICES execute
        /// permission removes the invoices tab. CREDITOR_SHOWCUSTOM set to "1" removes the custom
        /// tab for every login except one fixed login.
        /// </summary>
        public void Initialize_display()
        {
            var session = Syveza.SharedSession.Session;

            switch (session.Configuration.GetKeyValue("DBTYPE"))
            {
                case "CONTRACTARCHIVE":
                    MyTab.TabPages.RemoveByKey("TabInvoices");
                    MyTab.TabPages.RemoveByKey("TabPage2");
                    MyTab.TabPages.RemoveByKey("TabCustom");
                    lblPayment.Visible = false;
                    txtPay.Visible = false;
                    break;
            }

            if (!session.AccessControl.Permissions.GetPermission("SHOWVENDORINVOICES").Execute)
                MyTab.TabPages.RemoveByKey("TabInvoices");

            if ((Syveza.SharedSession.Session.Users.CurrentUser.UserLogin != "syveza") && (Syveza.SharedSession.Session.Configuration.GetKeyValue("CREDITOR_SHOWCUSTOM") == "1"))
                MyTab.TabPages.RemoveByKey("TabCustom");
        }

        /// <summary>
        /// Lets the host clear the document viewer's cache without going through OK or Cancel.
        /// </summary>
        public void ClearCache()
        {
            ctDocument.ClearCache();
        }
    }
}
