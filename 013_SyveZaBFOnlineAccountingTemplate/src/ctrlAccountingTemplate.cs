/*
 * Edits one accounting template entity in a WinForms control. Initialize loads the entity by id,
 * or creates a new one, and copies it into the form. ChangesMade compares the form with the
 * entity. CanClose may ask the user and then call Save, which writes the form back through the
 * templates library, forces a reload of its collection and raises its change notice. OK and Cancel
 * only raise onClose with true or false; saving happens in CanClose. A second tab lists the
 * invoices linked to the stored template and shows the selected row's document.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Integration;
using Syveza.BFOnline.Library.DTO;
using Syveza.BFOnline.Library.DTO.CustomList;
using static Syveza.SharedSession;
using Syveza.Entities;
using static Syveza.Enumerations;
using Syveza.BFOnline.Controls;
using SyveZa.BatchFlow4.Controls.CustomListTemplate;
using SyveZa.BatchFlow4.Controls.CustomListTemplate.Forms;

namespace SyveZa.BFOnline.AccountingTemplate
{
    /// <summary>
    /// Holds the entity being edited in templ, which Initialize sets. ChangesMade and Save each
    /// create a fresh entity with a new id if templ is still null when they run.
    /// </summary>
    public class ctrlAccountingTemplate : System.Windows.Forms.UserControl
    {

        #region "Properties"

        /// <summary>
        /// Decides whether the editor may close. If Save is false and the form differs from templ,
        /// it asks Yes/No/Cancel: Yes turns into a save, No discards the edits, and Cancel returns
        /// false to keep the editor open. If Save is true, no question is asked and the form is
        /// written back. In every case except Cancel it returns true.
        /// </summary>
        public bool CanClose(bool Save)
        {
            if (Save == false && this.ChangesMade() == true)
            {
                // The switch has no No case. No falls through with Save still false, so nothing is
                // written but true is returned.
                switch (MessageBox.Show(Session.Translate.GetText("TEMPLATE_CHANGES_MADE_TEXT"), Session.Translate.GetText("TEMPLATE_CHANGES_MADE_CAPTION"), MessageBoxButtons.YesNoCancel))
                {

                    case System.Windows.Forms.DialogResult.Yes:
                        Save = true;
                        break;
                    case System.Windows.Forms.DialogResult.Cancel:
                        return false;
                }
            }
            if (Save == true)
                this.Save();

            return true;
        }

        /// <summary>
        /// Raised by the OK button with true and by the Cancel button with false. Raising it
        /// neither saves nor closes anything by itself.
        /// </summary>
        public event CloseEventHandler onClose;

        /// <summary>
        /// Returns the same object as templ. LoadTemplate reads some fields through this property
        /// and others through templ directly.
        /// </summary>
        public Syveza.Entities.AccountingTemplate Template
        {
            get
            {
                return templ;
            }
        }

        /// <summary>
        /// Loads the template by id and locks the linked booking template box so it can only be set
        /// through the search button. The handler is registered once per control, and it
        /// refreshes the captions when the language changes.
        /// </summary>
        public void Initialize(System.Guid Id)
        {
            Session.Translate.onLanguageChanged -= Translate_onLanguageChanged;
            Session.Translate.onLanguageChanged += Translate_onLanguageChanged;
            // If the lookup yields null, the overload below builds a new entity with a fresh id
            // and the invoice defaults.
            Initialize(_accClass.Item(Id));
            // Only this overload makes the box read-only; callers that pass an entity to the other
            // overload get an editable box. Save takes the link only from Tag in either case, so
            // typed text is never stored.
            txtAccTemplate.ReadOnly = true;
        }

        /// <summary>
        /// Besides the captions, setCaptions also reapplies the edit permissions and the read-only
        /// styling each time the language changes.
        /// </summary>
        void Translate_onLanguageChanged()
        {
            this.setCaptions();
        }
        /// <summary>
        /// Flattens every descendant of parent, depth-first with each parent before its children,
        /// and excludes parent itself. setCaptions calls it on the whole control and again on each
        /// group box, so controls inside nested group boxes are visited more than once.
        /// </summary>
        private static List<Control> allControls(Control parent)
        {
            List<Control> list = new List<Control>();
            foreach (Control c in parent.Controls)
            {
                list.Add(c);
                list.AddRange(allControls(c));
            }
            return list;
        }
        /// <summary>
        /// Does nothing when no handler is attached.
        /// </summary>
        private void fireOnClose(bool Save)
        {
            if (onClose != null)
                onClose(Save);
        }
        public void setDefaultAmount()
        {
            if (Session.Configuration.GetKeyValue("Templates_DefAmount") == "1")
            {
                if (Session.Invoices.CurrentRow != null)
                {
                    templ.Amount = Convert.ToDouble(Session.Invoices.CurrentRow["Belob"]);
                }
            }
        }
        /// <summary>
        /// Follows the same pattern, switched by Templates_DefCreditor. It reads KreditorNo from
        /// the current invoice row and skips an empty number. It copies the number and name only
        /// when the creditor library returns a match. Both defaults run only for new templates,
        /// before LoadTemplate copies templ into the form.
        /// </summary>
        public void setDefaultCreditor()
        {
            if (Session.Configuration.GetKeyValue("Templates_DefCreditor") == "1")
            {
                if (Session.Invoices.CurrentRow != null)
                {
                    string creditorNo = Session.Invoices.CurrentRow["KreditorNo"].ToString();
                    if (creditorNo.Length > 0)
                    {
                        Syveza.BFOnline.Library.DTO.CreditorInfo cre = _credLib.GetByNumber(creditorNo);
                        if (cre != null)
                        {
                            templ.CreditorNumber = cre.CreditorNumber;
                            templ.CreditorName = cre.Name;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Handles three cases. A null Item becomes a new entity with a fresh id and the defaults.
        /// An entity with Guid.Empty keeps its fields but gets a fresh id with the defaults applied
        /// on top. Any other entity is edited as it is. setCaptions runs first, so permissions are
        /// already applied when the fields are filled.
        /// </summary>
        public void Initialize(Syveza.Entities.AccountingTemplate Item)
        {
            this.setCaptions();

            if (Item == null)
            {
                templ = new Syveza.Entities.AccountingTemplate(ref Syveza.SharedSession.Session);
                templ.id = Guid.NewGuid();

                this.setDefaultCreditor();
                this.setDefaultAmount();
            }
            else
            {
                templ = Item;

                // An entity arriving with an empty id is treated like a new one. When the
                // configuration switches are on, the defaults can overwrite the creditor and
                // amount it carried.
                if (templ.id == Guid.Empty)
                {
                    templ.id = Guid.NewGuid();
                    this.setDefaultCreditor();
                    this.setDefaultAmount();
                }

            }
            // cboFlow.Initialize runs before LoadTemplate, which selects the template's flow in
            // that box by id.
            ctDocument.SetCaptions();
            cboFlow.Initialize();
            LoadTemplate();


            // This runs after setCaptions, where CanAlterData may have disabled the flow box, so
            // the box ends up enabled whatever the permission. The view-flow button is enabled
            // only while a flow is selected.
            cboFlow.Enabled = true;
            if (cboFlow.SelectedItem != null)
                btnViewFlow.Enabled = true;
            else
                btnViewFlow.Enabled = false;

            GrpInformation.Focus();
            txtName.Focus();

            /*Visable settings*/
            if (Session.Configuration.GetKeyValue("PRODUCTLINE_ACC_COPY") == "0")
            {
                // A value of "0" hides the line-copy option, and any other value shows it.
                // LoadTemplate still sets the checkbox from the entity either way, and Save writes
                // it back.
                lblIsOnlyLineCopy.Visible = false;
                cbOnlyLineCopy.Visible = false;
            }
            else
            {
                lblIsOnlyLineCopy.Visible = true;
                cbOnlyLineCopy.Visible = true;
            }



        }

        #endregion
        private bool _AlterData = true;
        /// <summary>
        /// The entity under edit. When Initialize received an existing entity, Save changes that
        /// same object in place, so the caller that passed it in sees the saved values.
        /// </summary>
        Syveza.Entities.AccountingTemplate templ = null;
        /// <summary>
        /// Creditor lookup by number, used by setDefaultCreditor and txtCredNo_Leave. Like
        /// _accClass, it is built from the static Session when the control is constructed.
        /// </summary>
        global::BFOnline.Creditor.Creditors _credLib = new global::BFOnline.Creditor.Creditors(Session);
        /// <summary>
        /// Templates library: it loads templates by id, saves them, reloads its collection, raises
        /// the change notice and lists a template's invoices.
        /// </summary>
        global::BFOnline.AccountingTemplate.Library.AccountingTemplatesClass _accClass = new global::BFOnline.AccountingTemplate.Library.AccountingTemplatesClass(Session, false);
        private System.ComponentModel.IContainer components = null;


        /// <summary>
        /// Builds the child controls only. Nothing is loaded until one of the Initialize overloads
        /// is called.
        /// </summary>
        public ctrlAccountingTemplate()
        {

            InitializeComponent();
            _credLib = new global::BFOnline.Creditor.Creditors(Session);

        }
        /// <summary>
        /// Copies templ into the form. Dates earlier than the editor's MinDate show as blank,
        /// including the DateTime.MinValue that Save writes for an empty date. The booking template
        /// link is resolved through the API by id. The header goes into txtAccTemplate.Tag, which
        /// Save and ChangesMade read, while the text is only for display. Any exception is
        /// reported, and the fields after the failing step keep their previous contents.
        /// </summary>
        private void LoadTemplate()
        {
            try
            {

                txtName.Text = Template.Name;
                txtCredNo.Text = Template.CreditorNumber;
                txtCredName.Text = Template.CreditorName;
                // The amount is shown with the current culture's ToString. Save and ChangesMade
                // parse it back with double.TryParse in that same culture.
                txtAmount.Text = templ.Amount.ToString();
                cboFlow.SetTemplateSelectedById(templ.FlowProfileId);

                cbAutoApprove.Checked = templ.AutoApprove;
                if (templ.StartDate >= udtStartDate.MinDate)
                    udtStartDate.Value = templ.StartDate;
                else
                {
                    udtStartDate.Value = null;
                }
                if (templ.EndDate >= udtEndDate.MinDate)
                    udtEndDate.Value = templ.EndDate;
                else
                {
                    udtEndDate.Value = null;
                }

                cbIsPrivate.Checked = templ.IsPrivate;
                cbOnlyLineCopy.Checked = templ.IsOnlyLineCopy;
                cbActive.Checked = templ.Active;
                // Only a header that is found fills the box. When the API returns null, Tag and
                // the text keep whatever they held before.
                TemplateHeader acc = Session.ApiClient.CustomList_Template_GetById(templ.AccountingTemplateId);
                if (acc != null)
                {
                    txtAccTemplate.Tag = acc;
                    txtAccTemplate.Text = acc.Name;
                }

            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("ctrlAccountingTemplate.LoadTemplate():" + ex.Message, ex);
            }

        }

        /// <summary>
        /// Returns true at the first form value that differs from templ. It checks the name, the
        /// creditor number and name, the amount, the flow, both dates, active, line copy and the
        /// booking link, and returns false if none differ. For example, amount text "abc" fails to
        /// parse and counts as 0, so against a stored amount of 0 it is not a change.
        /// </summary>
        public bool ChangesMade()
        {

            double amount = 0;
            if (templ == null)
            {
                templ = new Syveza.Entities.AccountingTemplate(ref Syveza.SharedSession.Session);
                templ.id = Guid.NewGuid();
            }
            if (templ.Name != txtName.Text)
                return true;
            else if (templ.CreditorNumber != txtCredNo.Text)
                return true;
            else if (templ.CreditorName != txtCredName.Text)
                return true;
            else
            {
                double.TryParse(txtAmount.Text, out amount);
                if (templ.Amount != amount)
                    return true;
                else if (templ.FlowProfileId != cboFlow.SelectedId)
                    return true;
                else if ((templ.StartDate == DateTime.MinValue ? udtStartDate.MinDate : templ.StartDate) != udtStartDate.DateTime)
                    return true;
                else if (EndDateChanged() == true)
                    return true;
                else if (templ.Active != cbActive.Checked)
                    return true;
                else if (templ.IsOnlyLineCopy != cbOnlyLineCopy.Checked)
                    return true;
                else if ((txtAccTemplate.Tag == null && templ.AccountingTemplateId != Guid.Empty) || ((txtAccTemplate.Tag != null) && (((TemplateHeader)txtAccTemplate.Tag).Id != templ.AccountingTemplateId)))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Maps a stored DateTime.MinValue to the editor's MinDate and then compares the result
        /// with the editor's DateTime. It returns true when they differ.
        /// </summary>
        private bool EndDateChanged()
        {
            DateTime dDate = templ.EndDate;
            if (dDate == DateTime.MinValue)
                dDate = udtEndDate.MinDate;
            if (dDate != udtEndDate.DateTime)
                return true;
            else
                return false;
        }
        /// <summary>
        /// Writes every form field into templ. It then saves through _accClass, forces a reload of
        /// the template collection and raises the change notice for templ.id, in that order. An
        /// amount that cannot be parsed is stored as 0. A blank date editor, whose Value is null,
        /// is stored as DateTime.MinValue, which LoadTemplate shows as blank again.
        /// </summary>
        private void Save()
        {
            double amount = 0;
            if (templ == null)
            {
                templ = new Syveza.Entities.AccountingTemplate(ref Syveza.SharedSession.Session);
                templ.id = Guid.NewGuid();
            }
            templ.Name = txtName.Text;
            templ.CreditorNumber = txtCredNo.Text;
            templ.CreditorName = txtCredName.Text;
            if (double.TryParse(txtAmount.Text, out amount) == true)
                templ.Amount = amount;
            else
                templ.Amount = 0;

            templ.FlowProfileId = cboFlow.SelectedId;
            templ.AutoApprove = cbAutoApprove.Checked;
            if (udtStartDate.Value == null)
                templ.StartDate = DateTime.MinValue;
            else
                templ.StartDate = udtStartDate.DateTime;
            if (udtEndDate.Value == null)
                templ.EndDate = DateTime.MinValue;
            else
                templ.EndDate = udtEndDate.DateTime;
            templ.IsPrivate = cbIsPrivate.Checked;
            templ.IsOnlyLineCopy = cbOnlyLineCopy.Checked;
            templ.Active = cbActive.Checked;
            // With no Tag, the stored AccountingTemplateId is cleared, which unlinks the booking
            // template.
            if (txtAccTemplate.Tag != null)
                templ.AccountingTemplateId = ((TemplateHeader)txtAccTemplate.Tag).Id;
            else
                templ.AccountingTemplateId = Guid.Empty;
            _accClass.Save(templ);
            _accClass.GetAccountingTemplates(CollectionLoadOption.ForceReload);
            _accClass.OnTemplateChanged(templ.id);
        }
        /// <summary>
        /// Sets every caption from Session.Translate and also applies the edit rights. The
        /// VisibleButtons.btnEditCreditor flag controls the OK button and the text box styling. The
        /// Write flag of the TEMPLATES permission goes to CanAlterData.
        /// </summary>
        private void setCaptions()
        {
            TabPage1.Text = Session.Translate.GetText("TEMPLATE");
            TabInvoices.Text = Session.Translate.GetText("INVOICES");
            btnOK.Text = Session.Translate.GetText("OK");
            btnCancel.Text = Session.Translate.GetText("CANCEL");

            lblName.Text = Session.Translate.GetText("NAME");
            lblCredNo.Text = Session.Translate.GetText("CRED_NO");
            lblCredName.Text = Session.Translate.GetText("CREDITOR");
            lblAutoApprove.Text = Session.Translate.GetText("TMPL_AUTOAPPROVE");
            lblAmount.Text = Session.Translate.GetText("TMPL_AMOUNT");
            lblFlowProfil.Text = Session.Translate.GetText("TMPL_FLOW");
            lblActive.Text = Session.Translate.GetText("TMPL_ACTIVE");
            lblStartDate.Text = Session.Translate.GetText("TMPL_STARTDATE");
            lblEndDate.Text = Session.Translate.GetText("TMPL_ENDDATE");
            lblPrivate.Text = Session.Translate.GetText("TMPL_ISPRIVATE");
            lblIsOnlyLineCopy.Text = Session.Translate.GetText("TMPL_ISONLYLINECOPY");
            btnViewFlow.Text = Session.Translate.GetText("TMPL_VIEWFLOW");

            GrpInformation.Text = Session.Translate.GetText("CREDITOR");
            grpFlow.Text = Session.Translate.GetText("TMPL_GRP_FLOW");
            grpStatus.Text = Session.Translate.GetText("TMPL_GRP_STATUS");

            accountingGroupBox.Text = Session.Translate.GetText("ACCOUNTING");
            accountingLabel.Text = Session.Translate.GetText("TEMPLATES");


            // When this flag is off, the OK button is hidden, and text boxes inside group boxes
            // anywhere in the control are made read-only and coloured.
            bool show = Session.Configuration.VisibleButtons.btnEditCreditor;


            this.btnOK.Visible = show;

            this.TabInvoices.Text = Session.Translate.GetText("INVOICES");
            // Group boxes and text boxes are matched by the lower-cased full type name ending in
            // "groupbox" or "textbox". The DevExpress TextEdit's type name ends in "textedit", so
            // the booking template box is never restyled here. When the flag is true, nothing in
            // this loop resets boxes that were styled earlier.
            foreach (Control c in allControls(this))
            {
                if (c.GetType().ToString().ToLower().EndsWith("groupbox"))
                {
                    foreach (Control c1 in allControls(c))
                    {
                        if (c1.GetType().ToString().ToLower().EndsWith("textbox"))
                        {

                            if (show == false)
                            {
                                System.Windows.Forms.TextBox t = (TextBox)c1;
                                t.ReadOnly = true;
                                t.BackColor = System.Drawing.Color.LightSteelBlue;
                                t.ForeColor = System.Drawing.Color.Black;
                            }
                        }
                    }
                }
            }



            // Runs after the styling loop, so read-only styling and disabling by permission apply
            // together.
            CanAlterData(Session.AccessControl.Permissions.GetPermission("TEMPLATES").Write);
            

            // These lines run after CanAlterData, so the flow box, its buttons and the OK button
            // end up enabled whatever the Write permission was. OK can still be hidden by the flag
            // above.
            cboFlow.Enabled = true;
            cboFlow.ShowButtons = true;
            btnOK.Enabled = true;
        }
        /// <summary>
        /// Value false disables the three group boxes and their inputs and hides the view-flow
        /// button; Value true enables and shows them all. The value is also kept in _AlterData.
        /// </summary>
        private void CanAlterData(bool Value)
        {
            this.GrpInformation.Enabled = Value;
            this.grpFlow.Enabled = Value;
            this.grpStatus.Enabled = Value;


            this.cbActive.Enabled = Value;
            

            this.cbIsPrivate.Enabled = Value;


            this.cbAutoApprove.Enabled = Value;
            this.cboFlow.Enabled = Value;
            this.cboFlow.ShowButtons = Value;
            this.udtStartDate.Enabled = Value;
            this.udtEndDate.Enabled = Value;

            this.btnViewFlow.Visible = Value;
            this.btnOK.Enabled = Value;

            this._AlterData = Value;
        }
        /// <summary>
        /// Binds the grid to the first table of the DataSet returned for templ and hides every
        /// column. It then shows and captions only those INBOX edit fields that exist in the table
        /// and are marked ShowInList. Currency columns other than docid are right-aligned and
        /// formatted with "N". If the DataSet is null, the grid stays unbound.
        /// </summary>
        private void LoadInvoiceList()
        {
            dg.DataSource = null;
            DataSet ds = _accClass.GetInvoices(templ);
            if (ds != null)
            {
                dg.DataSource = ds.Tables[0];

                foreach (DataGridViewColumn c in dg.Columns)
                {
                    c.Visible = false;
                }

                foreach (InvoiceField c in Session.Invoices.GetInvoiceEditFields("INBOX"))
                {
                    if (dg.Columns.Contains(c.ColumnName) == true)
                    {
                        dg.Columns[c.ColumnName].HeaderText = Session.Translate.GetColumnText("STANDARD", c.ColumnName, c.ColumnName);
                        dg.Columns[c.ColumnName].Visible = c.ShowInList;
                        switch (c.ColumnType)
                        {
                            case enumColumnType.TEXTFIELD:
                                break;
                            case enumColumnType.UNKNOWN:
                                break;
                            case enumColumnType.CURRENCY:
                                if (c.ColumnName.ToLower() != "docid")
                                {
                                    dg.Columns[c.ColumnName].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                                    dg.Columns[c.ColumnName].HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight;
                                    dg.Columns[c.ColumnName].DefaultCellStyle.Format = "N";
                                }
                                break;
                            case enumColumnType.NUMERIC:
                                break;
                            case enumColumnType.BIT:
                                break;
                        }
                    }
                }
                /* diverse skjulte felter */

                dg.Columns["id"].Visible = false;
                // These two columns stay hidden even when an INBOX field is marked to show them.
                dg.Columns["flowprofileid"].Visible = false;
            }
        }

        #region "Events"
        private void btnOK_Click(System.Object sender, System.EventArgs e)
        {
            fireOnClose(true);
        }
        /// <summary>
        /// Does nothing without a selection or when the selected flow's id is empty. Otherwise it
        /// opens the flow editor modally for that flow. Afterwards it selects again by the current
        /// selection's id, or selects Guid.Empty if the selection became null.
        /// </summary>
        private void btnViewFlow_Click(object sender, EventArgs e)
        {
            if (cboFlow.SelectedItem != null)
            {
                if (cboFlow.SelectedItem.Id == Guid.Empty)
                    return;
                frmAddStepFlowProfile frm = new frmAddStepFlowProfile();
                frm.Initialize(cboFlow.SelectedItem);
                frm.ShowDialog(this);
                if (cboFlow.SelectedItem == null)
                    cboFlow.SetSelectedById(Guid.Empty);
                else
                    cboFlow.SetSelectedById(cboFlow.SelectedItem.Id);
            }
        }
        private void dtEndDate_ValueChanged(object sender, EventArgs e)
        {
        }
        /// <summary>
        /// Starts the creditor search with the text currently in the name box.
        /// </summary>
        private void btnCreditor_Click(object sender, EventArgs e)
        {
            try
            {
                ShowCreditorSearchWindow(txtCredName.Text);
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("ctrlAccountingTemplate.btnCreditor_Click: " + ex.Message, ex);
            }
        }

        /// <summary>
        /// SetCreditor is reached only when the dialog returns OK with a creditor selected. Cancel,
        /// or OK without a selection, leaves the fields untouched. Errors are reported rather than
        /// thrown.
        /// </summary>
        private void ShowCreditorSearchWindow(string searchString)
        {
            try
            {
                global::BFOnline.Creditor.CreditorsForm frm = new global::BFOnline.Creditor.CreditorsForm();
                frm.Initialize(true, searchString);

                if (frm.ShowDialog() == DialogResult.OK)
                {
                    CreditorInfo cred = frm.SelectedCreditor;
                    if (cred == null)
                        return;

                    SetCreditor(cred);
                }
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("ctrlField.ShowCreditorSearchwindow:" + ex.Message, ex);
            }
        }

        /// <summary>
        /// Set creditor information for this template. Creditor is provided.
        /// </summary>
        /// <param name="cred">Creditor information</param>
        public void SetCreditor(CreditorInfo cred)
        {
            if (cred == null)
                return;

            // A creditor whose id is empty is ignored, the same way as null.
            if (cred.id == Guid.Empty)
                return;

            txtCredNo.Text = cred.CreditorNumber;
            txtCredName.Text = cred.Name;
            // Changing the creditor clears the booking template link, which simpleButton1_Click
            // picks for a specific creditor number. Save then stores Guid.Empty unless a new
            // template is picked.
            txtAccTemplate.Text = null;
            txtAccTemplate.Tag = null;
        }
        /// <summary>
        /// Looks the typed number up when focus leaves the box after an edit. An unknown number leaves the fields
        /// as they are, since SetCreditor ignores null.
        /// </summary>
        private void txtCredNo_Leave(object sender, EventArgs e)
        {
            // Modified becomes true when the user types, and setting Text from code resets it.
            // Values filled in by SetCreditor or LoadTemplate therefore do not start a lookup. The
            // flag is cleared before the lookup so that each edit is looked up only once.
            if (!txtCredNo.Modified)
                return;
            txtCredNo.Modified = false;
            CreditorInfo cre = _credLib.GetByNumber(txtCredNo.Text);
            SetCreditor(cre);
        }

        /// <summary>
        /// Modifier combinations are ignored. The key list string is searched for the upper-cased
        /// name of the key code, and the search window opens only when that name is found.
        /// </summary>
        private void txtCredName_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Shift) return;
                if (e.Control) return;
                if (e.Alt) return;

                string keys = "ABCDEFGHIJKLMNOPQRSTUVWXYZ-ÆØÅD0D1D2D3D4D5D6D7D8D9D0";
                if (!keys.Contains(e.KeyCode.ToString().ToUpper()))
                    return;

                e.SuppressKeyPress = false;
                // For the keys A to Z and D0 to D9, the Keys values equal the character codes, so
                // the cast yields that letter or digit. With txtCredName holding "Ab" and the D7
                // key pressed, for example, the search starts with "Ab7".
                ShowCreditorSearchWindow(txtCredName.Text + ((char)e.KeyCode).ToString());

            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("ctrlField.txtCreditor_KeyDown:" + ex.Message, ex);
            }
        }
        private void btnCancel_Click(object sender, EventArgs e)
        {
            fireOnClose(false);
        }


        /// <summary>
        /// The invoice list is reloaded each time the invoices tab is selected. It reflects the
        /// entity as last saved, not edits still pending in the form.
        /// </summary>
        private void MyTab_SelectedIndexChanged_1(object sender, System.EventArgs e)
        {
            if (MyTab.SelectedTab.Equals(TabInvoices))
                LoadInvoiceList();

        }
        /// <summary>
        /// Shows the document for the entered row in ctDocument, using the row's Id cell cast to
        /// Guid. Nothing happens while the grid has no rows.
        /// </summary>
        private void dg_RowEnter(object sender, DataGridViewCellEventArgs e)
        {
            if (dg.Rows.Count == 0)
                return;

            ctDocument.ShowDocument((Guid)(dg.Rows[e.RowIndex].Cells["Id"].Value));


        }
        
        private void tableLayoutPanel4_Paint(object sender, PaintEventArgs e)
        {

        }

        #endregion

        /// <summary>
        /// Returns the first list profile with UseTemplate set, or null when no profile has it.
        /// </summary>
        private Profile getProfile()
        {
            List<Profile> listProfiles = Session.ApiClient.GetListProfiles();
            foreach (Profile profile in listProfiles)
            {
                if (profile.UseTemplate)
                    return profile;
            }
            return null;
        }

        /// <summary>
        /// Picks the booking template for the creditor number in the box. Without a number it warns
        /// and stops. Without a profile using templates, or when that profile has no columns, it
        /// returns without a message. If the search form's Initialize returns false, the user can
        /// create a public template for that creditor and edit it. When both of those dialogs end
        /// with OK, this handler runs again from the start. Otherwise a chosen template with a
        /// non-empty id is stored in Tag and shown by name.
        /// </summary>
        private void simpleButton1_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(txtCredNo.Text))
            {
                MessageBox.Show(Session.Translate.GetText("ACCOUNTING_ERROR_SELECT_CREDITOR"), Session.Translate.GetText("WARNING"));
                return;
            }
            frmCustomListTemplatesView newSearchForm = new frmCustomListTemplatesView();
            newSearchForm.Profile = getProfile();
            newSearchForm.LoadPrivates = false;
            if (newSearchForm.Profile == null)
                return;
            newSearchForm.MenuItem = Session.Invoices.CurrentTreeItem.Id;
            newSearchForm.CurSession = Session;
            newSearchForm.VendorNo = txtCredNo.Text;
            newSearchForm.Columns = Session.ApiClient.GetListColumnsByName(newSearchForm.Profile.Name, Session.Translate.Language);
            newSearchForm.ShouldDefaultPublic = true;
            if (newSearchForm.Columns.Count == 0)
                return;
            if (newSearchForm.Initialize() == false) // create new template
            {
                frmCustomlistTemplate newForm = new frmCustomlistTemplate();
                newForm.SetVendorNoAndCreateNew(txtCredNo.Text);
                newForm.enableOnlyPublic();
                newForm.Initialize();
                if (newForm.ShowDialog(this) == DialogResult.OK)
                {
                    TemplateHeader newHeader = newForm.createdTemplate;
                    frmEditCustomlistTemplate editForm = new frmEditCustomlistTemplate(newHeader);
                    if (editForm.ShowDialog(this) == DialogResult.OK)
                    {
                        simpleButton1_Click(sender, e);
                    }
                }
            }
            else if (newSearchForm.ShowDialog(this) == DialogResult.OK)
            {
                Guid TemplateId = newSearchForm.TemplateId;
                if (TemplateId != Guid.Empty)
                {
                    txtAccTemplate.Tag = newSearchForm.TemplateObject;
                    txtAccTemplate.Text = newSearchForm.TemplateObject.Name;
                }
            }
            else
            {
                newSearchForm.Close();
            }
        }

        /// <summary>
        /// Unhooks the language handler so that the static Session.Translate no longer refers to
        /// this control after it is disposed.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            if (disposing)
                Session.Translate.onLanguageChanged -= Translate_onLanguageChanged;
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds a tab control with two pages. The template page stacks four group boxes in a
        /// one-column table. The invoices page holds the grid above the document viewer in a
        /// horizontal split container. This method also wires the event handlers. The private and
        /// auto-approve checkboxes and their labels are created hidden, and nothing in this control
        /// shows them, so their values are only copied between the entity and the form.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnCancel = new System.Windows.Forms.Button();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.btnOK = new System.Windows.Forms.Button();
            this.MyTab = new System.Windows.Forms.TabControl();
            this.TabPage1 = new System.Windows.Forms.TabPage();
            this.tableLayoutPanel5 = new System.Windows.Forms.TableLayoutPanel();
            this.accountingGroupBox = new System.Windows.Forms.GroupBox();
            this.tableLayoutPanel6 = new System.Windows.Forms.TableLayoutPanel();
            this.accountingLabel = new System.Windows.Forms.Label();
            this.simpleButton1 = new DevExpress.XtraEditors.SimpleButton();
            this.txtAccTemplate = new DevExpress.XtraEditors.TextEdit();
            this.GrpInformation = new System.Windows.Forms.GroupBox();
            this.tableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.btnCreditor = new System.Windows.Forms.Button();
            this.lblName = new System.Windows.Forms.Label();
            this.lblCredNo = new System.Windows.Forms.Label();
            this.lblCredName = new System.Windows.Forms.Label();
            this.txtCredNo = new System.Windows.Forms.TextBox();
            this.txtName = new System.Windows.Forms.TextBox();
            this.txtCredName = new System.Windows.Forms.TextBox();
            this.grpStatus = new System.Windows.Forms.GroupBox();
            this.tableLayoutPanel4 = new System.Windows.Forms.TableLayoutPanel();
            this.cbOnlyLineCopy = new System.Windows.Forms.CheckBox();
            this.lblIsOnlyLineCopy = new System.Windows.Forms.Label();
            this.udtEndDate = new Infragistics.Win.UltraWinEditors.UltraDateTimeEditor();
            this.lblActive = new System.Windows.Forms.Label();
            this.lblEndDate = new System.Windows.Forms.Label();
            this.cbIsPrivate = new System.Windows.Forms.CheckBox();
            this.udtStartDate = new Infragistics.Win.UltraWinEditors.UltraDateTimeEditor();
            this.lblStartDate = new System.Windows.Forms.Label();
            this.cbActive = new System.Windows.Forms.CheckBox();
            this.lblPrivate = new System.Windows.Forms.Label();
            this.grpFlow = new System.Windows.Forms.GroupBox();
            this.tableLayoutPanel3 = new System.Windows.Forms.TableLayoutPanel();
            this.cboFlow = new Syveza.BFOnline.Controls.ctrlCBOSelectFlow();
            this.lblFlowProfil = new System.Windows.Forms.Label();
            this.btnViewFlow = new System.Windows.Forms.Button();
            this.lblAmount = new System.Windows.Forms.Label();
            this.txtAmount = new System.Windows.Forms.TextBox();
            this.lblAutoApprove = new System.Windows.Forms.Label();
            this.cbAutoApprove = new System.Windows.Forms.CheckBox();
            this.TabInvoices = new System.Windows.Forms.TabPage();
            this.SplitContainer1 = new System.Windows.Forms.SplitContainer();
            this.dg = new System.Windows.Forms.DataGridView();
            this.ctDocument = new Syveza.BFOnline.Controls.ctrldocument();
            this.Panel1.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.MyTab.SuspendLayout();
            this.TabPage1.SuspendLayout();
            this.tableLayoutPanel5.SuspendLayout();
            this.accountingGroupBox.SuspendLayout();
            this.tableLayoutPanel6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtAccTemplate.Properties)).BeginInit();
            this.GrpInformation.SuspendLayout();
            this.tableLayoutPanel2.SuspendLayout();
            this.grpStatus.SuspendLayout();
            this.tableLayoutPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.udtEndDate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.udtStartDate)).BeginInit();
            this.grpFlow.SuspendLayout();
            this.tableLayoutPanel3.SuspendLayout();
            this.TabInvoices.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.SplitContainer1)).BeginInit();
            this.SplitContainer1.Panel1.SuspendLayout();
            this.SplitContainer1.Panel2.SuspendLayout();
            this.SplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dg)).BeginInit();
            this.SuspendLayout();

            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.AutoSize = true;
            this.btnCancel.Location = new System.Drawing.Point(709, 684);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(77, 23);
            this.btnCancel.TabIndex = 13;
            this.btnCancel.Text = "_Cancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);

            this.Panel1.Controls.Add(this.tableLayoutPanel1);
            this.Panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Panel1.Location = new System.Drawing.Point(0, 0);
            this.Panel1.Name = "Panel1";
            this.Panel1.Padding = new System.Windows.Forms.Padding(5, 8, 5, 5);
            this.Panel1.Size = new System.Drawing.Size(799, 723);
            this.Panel1.TabIndex = 12;

            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel1.Controls.Add(this.btnOK, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.MyTab, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.btnCancel, 1, 1);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(5, 8);
            this.tableLayoutPanel1.Margin = new System.Windows.Forms.Padding(0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 2;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.Size = new System.Drawing.Size(789, 710);
            this.tableLayoutPanel1.TabIndex = 14;

            this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOK.AutoSize = true;
            this.btnOK.Location = new System.Drawing.Point(628, 684);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(75, 23);
            this.btnOK.TabIndex = 12;
            this.btnOK.Text = "_OK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);

            this.tableLayoutPanel1.SetColumnSpan(this.MyTab, 2);
            this.MyTab.Controls.Add(this.TabPage1);
            this.MyTab.Controls.Add(this.TabInvoices);
            this.MyTab.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MyTab.Location = new System.Drawing.Point(3, 3);
            this.MyTab.Name = "MyTab";
            this.MyTab.SelectedIndex = 0;
            this.MyTab.Size = new System.Drawing.Size(783, 675);
            this.MyTab.TabIndex = 0;
            this.MyTab.SelectedIndexChanged += new System.EventHandler(this.MyTab_SelectedIndexChanged_1);

            this.TabPage1.Controls.Add(this.tableLayoutPanel5);
            this.TabPage1.Location = new System.Drawing.Point(4, 22);
            this.TabPage1.Name = "TabPage1";
            this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage1.Size = new System.Drawing.Size(775, 649);
            this.TabPage1.TabIndex = 0;
            this.TabPage1.Text = "_Template";
            this.TabPage1.UseVisualStyleBackColor = true;

            this.tableLayoutPanel5.ColumnCount = 1;
            this.tableLayoutPanel5.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100F));
            this.tableLayoutPanel5.Controls.Add(this.accountingGroupBox, 0, 3);
            this.tableLayoutPanel5.Controls.Add(this.GrpInformation, 0, 0);
            this.tableLayoutPanel5.Controls.Add(this.grpStatus, 0, 2);
            this.tableLayoutPanel5.Controls.Add(this.grpFlow, 0, 1);
            this.tableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel5.Location = new System.Drawing.Point(3, 3);
            this.tableLayoutPanel5.Margin = new System.Windows.Forms.Padding(0);
            this.tableLayoutPanel5.Name = "tableLayoutPanel5";
            this.tableLayoutPanel5.RowCount = 5;
            this.tableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel5.Size = new System.Drawing.Size(769, 643);
            this.tableLayoutPanel5.TabIndex = 3;

            this.accountingGroupBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.accountingGroupBox.AutoSize = false; // Mono sizes an auto-sized group box from its docked table's own height, which grows with it
            this.accountingGroupBox.Controls.Add(this.tableLayoutPanel6);
            this.accountingGroupBox.Location = new System.Drawing.Point(3, 255);
            this.accountingGroupBox.Name = "accountingGroupBox";
            this.accountingGroupBox.Size = new System.Drawing.Size(763, 45);
            this.accountingGroupBox.TabIndex = 4;
            this.accountingGroupBox.TabStop = false;
            this.accountingGroupBox.Text = "_Accounting";

            this.tableLayoutPanel6.AutoSize = true;
            this.tableLayoutPanel6.ColumnCount = 5;
            this.tableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150F));
            this.tableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel6.Controls.Add(this.accountingLabel, 0, 0);
            this.tableLayoutPanel6.Controls.Add(this.simpleButton1, 2, 0);
            this.tableLayoutPanel6.Controls.Add(this.txtAccTemplate, 1, 0);
            this.tableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel6.Location = new System.Drawing.Point(3, 16);
            this.tableLayoutPanel6.Name = "tableLayoutPanel6";
            this.tableLayoutPanel6.RowCount = 1;
            this.tableLayoutPanel6.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel6.Size = new System.Drawing.Size(757, 26);
            this.tableLayoutPanel6.TabIndex = 4;

            this.accountingLabel.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.accountingLabel.AutoSize = true;
            this.accountingLabel.Location = new System.Drawing.Point(3, 6);
            this.accountingLabel.Name = "accountingLabel";
            this.accountingLabel.Size = new System.Drawing.Size(92, 13);
            this.accountingLabel.TabIndex = 16;
            this.accountingLabel.Text = "_accountingLabel";

            this.simpleButton1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.simpleButton1.ImageOptions.SvgImage = global::SyveZa.BFOnline.AccountingTemplate.Properties.Resources.row_find;
            this.simpleButton1.ImageOptions.SvgImageSize = new System.Drawing.Size(25, 25);
            this.simpleButton1.Location = new System.Drawing.Point(334, 0);
            this.simpleButton1.Margin = new System.Windows.Forms.Padding(5, 0, 0, 0);
            this.simpleButton1.Name = "simpleButton1";
            this.simpleButton1.Size = new System.Drawing.Size(44, 26);
            this.simpleButton1.TabIndex = 2;
            this.simpleButton1.Click += new System.EventHandler(this.simpleButton1_Click);

            this.txtAccTemplate.Location = new System.Drawing.Point(153, 3);
            this.txtAccTemplate.Name = "txtAccTemplate";
            this.txtAccTemplate.Size = new System.Drawing.Size(173, 20);
            this.txtAccTemplate.TabIndex = 3;

            this.GrpInformation.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.GrpInformation.AutoSize = false; // Mono sizes an auto-sized group box from its docked table's own height, which grows with it
            this.GrpInformation.Controls.Add(this.tableLayoutPanel2);
            this.GrpInformation.Location = new System.Drawing.Point(3, 3);
            this.GrpInformation.Name = "GrpInformation";
            this.GrpInformation.Size = new System.Drawing.Size(763, 75);
            this.GrpInformation.TabIndex = 0;
            this.GrpInformation.TabStop = false;
            this.GrpInformation.Text = "_Information";

            this.tableLayoutPanel2.AutoSize = true;
            this.tableLayoutPanel2.ColumnCount = 6;
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150F));
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel2.Controls.Add(this.btnCreditor, 4, 1);
            this.tableLayoutPanel2.Controls.Add(this.lblName, 0, 0);
            this.tableLayoutPanel2.Controls.Add(this.lblCredNo, 0, 1);
            this.tableLayoutPanel2.Controls.Add(this.lblCredName, 2, 1);
            this.tableLayoutPanel2.Controls.Add(this.txtCredNo, 1, 1);
            this.tableLayoutPanel2.Controls.Add(this.txtName, 1, 0);
            this.tableLayoutPanel2.Controls.Add(this.txtCredName, 3, 1);
            this.tableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel2.Location = new System.Drawing.Point(3, 16);
            this.tableLayoutPanel2.Name = "tableLayoutPanel2";
            this.tableLayoutPanel2.RowCount = 2;
            this.tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel2.Size = new System.Drawing.Size(757, 56);
            this.tableLayoutPanel2.TabIndex = 3;

            this.btnCreditor.AutoSize = true;
            this.btnCreditor.Location = new System.Drawing.Point(700, 30);
            this.btnCreditor.Margin = new System.Windows.Forms.Padding(3, 2, 3, 3);
            this.btnCreditor.Name = "btnCreditor";
            this.btnCreditor.Size = new System.Drawing.Size(31, 23);
            this.btnCreditor.TabIndex = 3;
            this.btnCreditor.Text = "...";
            this.btnCreditor.UseVisualStyleBackColor = false;
            this.btnCreditor.Click += new System.EventHandler(this.btnCreditor_Click);

            this.lblName.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblName.AutoSize = true;
            this.lblName.Location = new System.Drawing.Point(3, 7);
            this.lblName.Name = "lblName";
            this.lblName.Size = new System.Drawing.Size(41, 13);
            this.lblName.TabIndex = 4;
            this.lblName.Text = "_Name";

            this.lblCredNo.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblCredNo.AutoSize = true;
            this.lblCredNo.Location = new System.Drawing.Point(3, 35);
            this.lblCredNo.Name = "lblCredNo";
            this.lblCredNo.Size = new System.Drawing.Size(49, 13);
            this.lblCredNo.TabIndex = 0;
            this.lblCredNo.Text = "_CredNo";

            this.lblCredName.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblCredName.AutoSize = true;
            this.lblCredName.Location = new System.Drawing.Point(301, 35);
            this.lblCredName.Name = "lblCredName";
            this.lblCredName.Size = new System.Drawing.Size(63, 13);
            this.lblCredName.TabIndex = 2;
            this.lblCredName.Text = "_CredName";

            this.txtCredNo.Location = new System.Drawing.Point(153, 31);
            this.txtCredNo.Name = "txtCredNo";
            this.txtCredNo.Size = new System.Drawing.Size(142, 20);
            this.txtCredNo.TabIndex = 1;
            this.txtCredNo.Leave += new System.EventHandler(this.txtCredNo_Leave);

            this.txtName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.tableLayoutPanel2.SetColumnSpan(this.txtName, 3);
            this.txtName.Location = new System.Drawing.Point(153, 3);
            this.txtName.Name = "txtName";
            this.txtName.Size = new System.Drawing.Size(541, 20);
            this.txtName.TabIndex = 0;

            this.txtCredName.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtCredName.Location = new System.Drawing.Point(370, 31);
            this.txtCredName.Name = "txtCredName";
            this.txtCredName.Size = new System.Drawing.Size(324, 20);
            this.txtCredName.TabIndex = 2;
            this.txtCredName.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtCredName_KeyDown);

            this.grpStatus.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.grpStatus.AutoSize = false; // Mono sizes an auto-sized group box from its docked table's own height, which grows with it
            this.grpStatus.Controls.Add(this.tableLayoutPanel4);
            this.grpStatus.Location = new System.Drawing.Point(3, 163);
            this.grpStatus.Name = "grpStatus";
            this.grpStatus.Size = new System.Drawing.Size(763, 86);
            this.grpStatus.TabIndex = 2;
            this.grpStatus.TabStop = false;
            this.grpStatus.Text = "_Status";

            this.tableLayoutPanel4.AutoSize = true;
            this.tableLayoutPanel4.ColumnCount = 5;
            this.tableLayoutPanel4.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150F));
            this.tableLayoutPanel4.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel4.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel4.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel4.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel4.Controls.Add(this.cbOnlyLineCopy, 3, 2);
            this.tableLayoutPanel4.Controls.Add(this.lblIsOnlyLineCopy, 2, 2);
            this.tableLayoutPanel4.Controls.Add(this.udtEndDate, 3, 1);
            this.tableLayoutPanel4.Controls.Add(this.lblActive, 0, 0);
            this.tableLayoutPanel4.Controls.Add(this.lblEndDate, 2, 1);
            this.tableLayoutPanel4.Controls.Add(this.cbIsPrivate, 1, 2);
            this.tableLayoutPanel4.Controls.Add(this.udtStartDate, 1, 1);
            this.tableLayoutPanel4.Controls.Add(this.lblStartDate, 0, 1);
            this.tableLayoutPanel4.Controls.Add(this.cbActive, 1, 0);
            this.tableLayoutPanel4.Controls.Add(this.lblPrivate, 0, 2);
            this.tableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel4.Location = new System.Drawing.Point(3, 16);
            this.tableLayoutPanel4.Name = "tableLayoutPanel4";
            this.tableLayoutPanel4.RowCount = 3;
            this.tableLayoutPanel4.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel4.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel4.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel4.Size = new System.Drawing.Size(757, 67);
            this.tableLayoutPanel4.TabIndex = 3;
            this.tableLayoutPanel4.Paint += new System.Windows.Forms.PaintEventHandler(this.tableLayoutPanel4_Paint);

            this.cbOnlyLineCopy.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.cbOnlyLineCopy.AutoSize = true;
            this.cbOnlyLineCopy.Location = new System.Drawing.Point(393, 50);
            this.cbOnlyLineCopy.Name = "cbOnlyLineCopy";
            this.cbOnlyLineCopy.Size = new System.Drawing.Size(15, 14);
            this.cbOnlyLineCopy.TabIndex = 12;
            this.cbOnlyLineCopy.UseVisualStyleBackColor = true;
            this.cbOnlyLineCopy.Visible = false;

            this.lblIsOnlyLineCopy.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblIsOnlyLineCopy.AutoSize = true;
            this.lblIsOnlyLineCopy.Location = new System.Drawing.Point(301, 50);
            this.lblIsOnlyLineCopy.Name = "lblIsOnlyLineCopy";
            this.lblIsOnlyLineCopy.Size = new System.Drawing.Size(86, 13);
            this.lblIsOnlyLineCopy.TabIndex = 16;
            this.lblIsOnlyLineCopy.Text = "_IsOnlyLineCopy";
            this.lblIsOnlyLineCopy.Visible = false;

            this.udtEndDate.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.udtEndDate.DateTime = new System.DateTime(2013, 12, 9, 0, 0, 0, 0);
            this.udtEndDate.Location = new System.Drawing.Point(393, 23);
            this.udtEndDate.Name = "udtEndDate";
            this.udtEndDate.Size = new System.Drawing.Size(133, 21);
            this.udtEndDate.TabIndex = 10;
            this.udtEndDate.Value = new System.DateTime(2013, 12, 9, 0, 0, 0, 0);

            this.lblActive.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblActive.AutoSize = true;
            this.lblActive.Location = new System.Drawing.Point(3, 3);
            this.lblActive.Name = "lblActive";
            this.lblActive.Size = new System.Drawing.Size(51, 13);
            this.lblActive.TabIndex = 0;
            this.lblActive.Text = "_IsActive";

            this.lblEndDate.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblEndDate.AutoSize = true;
            this.lblEndDate.Location = new System.Drawing.Point(301, 27);
            this.lblEndDate.Name = "lblEndDate";
            this.lblEndDate.Size = new System.Drawing.Size(55, 13);
            this.lblEndDate.TabIndex = 10;
            this.lblEndDate.Text = "_EndDate";

            this.cbIsPrivate.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.cbIsPrivate.AutoSize = true;
            this.cbIsPrivate.Location = new System.Drawing.Point(153, 50);
            this.cbIsPrivate.Name = "cbIsPrivate";
            this.cbIsPrivate.Size = new System.Drawing.Size(15, 14);
            this.cbIsPrivate.TabIndex = 11;
            this.cbIsPrivate.UseVisualStyleBackColor = true;
            this.cbIsPrivate.Visible = false;

            this.udtStartDate.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.udtStartDate.DateTime = new System.DateTime(2013, 12, 9, 0, 0, 0, 0);
            this.udtStartDate.Location = new System.Drawing.Point(153, 23);
            this.udtStartDate.Name = "udtStartDate";
            this.udtStartDate.Size = new System.Drawing.Size(142, 21);
            this.udtStartDate.TabIndex = 9;
            this.udtStartDate.Value = new System.DateTime(2013, 12, 9, 0, 0, 0, 0);

            this.lblStartDate.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblStartDate.AutoSize = true;
            this.lblStartDate.Location = new System.Drawing.Point(3, 27);
            this.lblStartDate.Name = "lblStartDate";
            this.lblStartDate.Size = new System.Drawing.Size(58, 13);
            this.lblStartDate.TabIndex = 11;
            this.lblStartDate.Text = "_StartDate";

            this.cbActive.AutoSize = true;
            this.cbActive.Location = new System.Drawing.Point(153, 3);
            this.cbActive.Name = "cbActive";
            this.cbActive.Size = new System.Drawing.Size(15, 14);
            this.cbActive.TabIndex = 8;
            this.cbActive.UseVisualStyleBackColor = true;

            this.lblPrivate.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblPrivate.AutoSize = true;
            this.lblPrivate.Location = new System.Drawing.Point(3, 50);
            this.lblPrivate.Name = "lblPrivate";
            this.lblPrivate.Size = new System.Drawing.Size(54, 13);
            this.lblPrivate.TabIndex = 15;
            this.lblPrivate.Text = "_IsPrivate";
            this.lblPrivate.Visible = false;

            this.grpFlow.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.grpFlow.AutoSize = false; // Mono sizes an auto-sized group box from its docked table's own height, which grows with it
            this.grpFlow.Controls.Add(this.tableLayoutPanel3);
            this.grpFlow.Location = new System.Drawing.Point(3, 84);
            this.grpFlow.Name = "grpFlow";
            this.grpFlow.Size = new System.Drawing.Size(763, 73);
            this.grpFlow.TabIndex = 1;
            this.grpFlow.TabStop = false;
            this.grpFlow.Text = "_Flow";

            this.tableLayoutPanel3.AutoSize = true;
            this.tableLayoutPanel3.ColumnCount = 6;
            this.tableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150F));
            this.tableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel3.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel3.Controls.Add(this.cboFlow, 1, 1);
            this.tableLayoutPanel3.Controls.Add(this.lblFlowProfil, 0, 1);
            this.tableLayoutPanel3.Controls.Add(this.btnViewFlow, 5, 1);
            this.tableLayoutPanel3.Controls.Add(this.lblAmount, 0, 0);
            this.tableLayoutPanel3.Controls.Add(this.txtAmount, 1, 0);
            this.tableLayoutPanel3.Controls.Add(this.lblAutoApprove, 3, 0);
            this.tableLayoutPanel3.Controls.Add(this.cbAutoApprove, 4, 0);
            this.tableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel3.Location = new System.Drawing.Point(3, 16);
            this.tableLayoutPanel3.Name = "tableLayoutPanel3";
            this.tableLayoutPanel3.RowCount = 2;
            this.tableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel3.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel3.Size = new System.Drawing.Size(757, 54);
            this.tableLayoutPanel3.TabIndex = 3;

            this.cboFlow.AllowAddNew = false;
            this.cboFlow.AutoSize = true;
            this.tableLayoutPanel3.SetColumnSpan(this.cboFlow, 4);
            this.cboFlow.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cboFlow.Location = new System.Drawing.Point(153, 29);
            this.cboFlow.Name = "cboFlow";
            this.cboFlow.ShowButtons = false;
            this.cboFlow.Size = new System.Drawing.Size(500, 22);
            this.cboFlow.TabIndex = 6;

            this.lblFlowProfil.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblFlowProfil.AutoSize = true;
            this.lblFlowProfil.Location = new System.Drawing.Point(3, 33);
            this.lblFlowProfil.Name = "lblFlowProfil";
            this.lblFlowProfil.Size = new System.Drawing.Size(35, 13);
            this.lblFlowProfil.TabIndex = 3;
            this.lblFlowProfil.Text = "_Flow";

            this.btnViewFlow.AutoSize = true;
            this.btnViewFlow.Location = new System.Drawing.Point(659, 28);
            this.btnViewFlow.Margin = new System.Windows.Forms.Padding(3, 2, 3, 3);
            this.btnViewFlow.Name = "btnViewFlow";
            this.btnViewFlow.Size = new System.Drawing.Size(95, 23);
            this.btnViewFlow.TabIndex = 7;
            this.btnViewFlow.Text = "_ViewFlow";
            this.btnViewFlow.UseVisualStyleBackColor = true;
            this.btnViewFlow.Click += new System.EventHandler(this.btnViewFlow_Click);

            this.lblAmount.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblAmount.AutoSize = true;
            this.lblAmount.Location = new System.Drawing.Point(3, 6);
            this.lblAmount.Name = "lblAmount";
            this.lblAmount.Size = new System.Drawing.Size(49, 13);
            this.lblAmount.TabIndex = 8;
            this.lblAmount.Text = "_Amount";

            this.txtAmount.Location = new System.Drawing.Point(153, 3);
            this.txtAmount.Name = "txtAmount";
            this.txtAmount.Size = new System.Drawing.Size(142, 20);
            this.txtAmount.TabIndex = 5;

            this.lblAutoApprove.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblAutoApprove.AutoSize = true;
            this.lblAutoApprove.Location = new System.Drawing.Point(301, 6);
            this.lblAutoApprove.Name = "lblAutoApprove";
            this.lblAutoApprove.Size = new System.Drawing.Size(75, 13);
            this.lblAutoApprove.TabIndex = 13;
            this.lblAutoApprove.Text = "_AutoApprove";
            this.lblAutoApprove.Visible = false;

            this.cbAutoApprove.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.cbAutoApprove.AutoSize = true;
            this.cbAutoApprove.Location = new System.Drawing.Point(382, 6);
            this.cbAutoApprove.Name = "cbAutoApprove";
            this.cbAutoApprove.Size = new System.Drawing.Size(15, 14);
            this.cbAutoApprove.TabIndex = 4;
            this.cbAutoApprove.UseVisualStyleBackColor = true;
            this.cbAutoApprove.Visible = false;

            this.TabInvoices.Controls.Add(this.SplitContainer1);
            this.TabInvoices.Location = new System.Drawing.Point(4, 22);
            this.TabInvoices.Name = "TabInvoices";
            this.TabInvoices.Padding = new System.Windows.Forms.Padding(3);
            this.TabInvoices.Size = new System.Drawing.Size(775, 649);
            this.TabInvoices.TabIndex = 2;
            this.TabInvoices.Text = "_Invoices";
            this.TabInvoices.UseVisualStyleBackColor = true;

            this.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SplitContainer1.Location = new System.Drawing.Point(3, 3);
            this.SplitContainer1.Name = "SplitContainer1";
            this.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.SplitContainer1.Panel1.Controls.Add(this.dg);
            this.SplitContainer1.Panel2.Controls.Add(this.ctDocument);
            this.SplitContainer1.Size = new System.Drawing.Size(769, 643);
            this.SplitContainer1.SplitterDistance = 213;
            this.SplitContainer1.TabIndex = 1;

            this.dg.AllowUserToAddRows = false;
            this.dg.AllowUserToDeleteRows = false;
            this.dg.AllowUserToOrderColumns = true;
            this.dg.AllowUserToResizeRows = false;
            this.dg.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dg.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dg.Location = new System.Drawing.Point(0, 0);
            this.dg.MultiSelect = false;
            this.dg.Name = "dg";
            this.dg.ReadOnly = true;
            this.dg.RowHeadersVisible = false;
            this.dg.RowHeadersWidth = 62;
            this.dg.RowTemplate.Height = 18;
            this.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dg.Size = new System.Drawing.Size(769, 213);
            this.dg.TabIndex = 0;
            this.dg.RowEnter += new System.Windows.Forms.DataGridViewCellEventHandler(this.dg_RowEnter);

            this.ctDocument.AutoSize = true;
            this.ctDocument.BackColor = System.Drawing.SystemColors.Window;
            this.ctDocument.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.ctDocument.Displaymode = Syveza.BFOnline.Controls.DisplayMode.Normal;
            this.ctDocument.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ctDocument.Location = new System.Drawing.Point(0, 0);
            this.ctDocument.Name = "ctDocument";
            this.ctDocument.Size = new System.Drawing.Size(769, 426);
            this.ctDocument.TabIndex = 0;

            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            this.Controls.Add(this.Panel1);
            this.Name = "ctrlAccountingTemplate";
            this.Size = new System.Drawing.Size(799, 723);
            this.Panel1.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.MyTab.ResumeLayout(false);
            this.TabPage1.ResumeLayout(false);
            this.tableLayoutPanel5.ResumeLayout(false);
            this.tableLayoutPanel5.PerformLayout();
            this.accountingGroupBox.ResumeLayout(false);
            this.accountingGroupBox.PerformLayout();
            this.tableLayoutPanel6.ResumeLayout(false);
            this.tableLayoutPanel6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtAccTemplate.Properties)).EndInit();
            this.GrpInformation.ResumeLayout(false);
            this.GrpInformation.PerformLayout();
            this.tableLayoutPanel2.ResumeLayout(false);
            this.tableLayoutPanel2.PerformLayout();
            this.grpStatus.ResumeLayout(false);
            this.grpStatus.PerformLayout();
            this.tableLayoutPanel4.ResumeLayout(false);
            this.tableLayoutPanel4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.udtEndDate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.udtStartDate)).EndInit();
            this.grpFlow.ResumeLayout(false);
            this.grpFlow.PerformLayout();
            this.tableLayoutPanel3.ResumeLayout(false);
            this.tableLayoutPanel3.PerformLayout();
            this.TabInvoices.ResumeLayout(false);
            this.SplitContainer1.Panel1.ResumeLayout(false);
            this.SplitContainer1.Panel2.ResumeLayout(false);
            this.SplitContainer1.Panel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.SplitContainer1)).EndInit();
            this.SplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dg)).EndInit();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Child controls created in InitializeComponent. The internal ones can be reached from
        /// other classes in the same assembly.
        /// </summary>
        internal System.Windows.Forms.Button btnCancel;
        internal System.Windows.Forms.Panel Panel1;
        internal System.Windows.Forms.Button btnOK;
        internal System.Windows.Forms.TabControl MyTab;
        internal System.Windows.Forms.TabPage TabPage1;
        internal System.Windows.Forms.GroupBox GrpInformation;
        internal System.Windows.Forms.TextBox txtCredName;
        internal System.Windows.Forms.Label lblName;
        internal System.Windows.Forms.TextBox txtCredNo;
        internal System.Windows.Forms.Label lblCredName;
        internal System.Windows.Forms.TextBox txtName;
        internal System.Windows.Forms.Label lblCredNo;
        internal System.Windows.Forms.GroupBox grpFlow;
        internal System.Windows.Forms.Button btnViewFlow;
        internal System.Windows.Forms.CheckBox cbAutoApprove;
        internal System.Windows.Forms.Label lblAutoApprove;
        internal System.Windows.Forms.Label lblFlowProfil;
        internal System.Windows.Forms.TextBox txtAmount;
        internal System.Windows.Forms.Label lblAmount;
        internal System.Windows.Forms.GroupBox grpStatus;
        internal System.Windows.Forms.CheckBox cbActive;
        internal System.Windows.Forms.Label lblActive;
        internal System.Windows.Forms.CheckBox cbIsPrivate;
        internal System.Windows.Forms.Label lblPrivate;
        internal System.Windows.Forms.Label lblStartDate;
        internal System.Windows.Forms.Label lblEndDate;
        internal System.Windows.Forms.TabPage TabInvoices;
        internal System.Windows.Forms.SplitContainer SplitContainer1;
        internal System.Windows.Forms.DataGridView dg;
        /// <summary>
        /// SelectedId is the value Save stores and ChangesMade compares. SelectedItem drives the
        /// view-flow button.
        /// </summary>
        private Syveza.BFOnline.Controls.ctrlCBOSelectFlow cboFlow;
        private Syveza.BFOnline.Controls.ctrldocument ctDocument;
        /// <summary>
        /// A null Value means the date is blank, and Save stores DateTime.MinValue in that case.
        /// The same holds for udtEndDate.
        /// </summary>
        private Infragistics.Win.UltraWinEditors.UltraDateTimeEditor udtStartDate;
        private Infragistics.Win.UltraWinEditors.UltraDateTimeEditor udtEndDate;
        internal System.Windows.Forms.Button btnCreditor;
        private System.Windows.Forms.Integration.ElementHost ElementHost_Accounting;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel2;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel3;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel4;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel5;
        /// <summary>
        /// Shown or hidden according to PRODUCTLINE_ACC_COPY in Initialize, and saved whether or
        /// not it is visible.
        /// </summary>
        internal System.Windows.Forms.CheckBox cbOnlyLineCopy;
        internal System.Windows.Forms.Label lblIsOnlyLineCopy;
        internal System.Windows.Forms.GroupBox accountingGroupBox;
        /// <summary>
        /// Shows the linked booking template. Its Tag holds the TemplateHeader that Save and
        /// ChangesMade use, and its text is for display only.
        /// </summary>
        private DevExpress.XtraEditors.TextEdit txtAccTemplate;
        private DevExpress.XtraEditors.SimpleButton simpleButton1;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel6;
        internal System.Windows.Forms.Label accountingLabel;
    }

}
