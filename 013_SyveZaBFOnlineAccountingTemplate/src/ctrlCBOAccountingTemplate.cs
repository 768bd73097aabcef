/*
 * Shows accounting templates in a dropdown, keeps one selected template, and raises
 * SelectedChanged when the user picks a different one. Initialize must run first: it sets up the
 * shared template source, subscribes to its change notifications and fills the list through
 * LoadTemplates. Each load sets _disableEvents, which silences value changes made in code until
 * the user clicks the box, enters it or presses Up or Down. Selecting by id, the refresh button
 * and the "..." browse dialog all go through SetTemplateSelectedById, which reloads the list and
 * then matches the id. In ReadOnly mode the chosen name is shown in a text box instead of the
 * combo.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using BFOnline.AccountingTemplate.Library;
using Syveza;
using Syveza.Entities;
using static Syveza.Enumerations;
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;
using AccountingTemplateEntity = Syveza.Entities.AccountingTemplate;

namespace SyveZa.BFOnline.AccountingTemplate
{
    public class ctrlCBOAccountingTemplate : UserControl
    {
        /// <summary>
        /// Static, so every instance of this control shares one AccountingTemplatesClass. Each
        /// instance subscribes to its changes in Initialize and unsubscribes in Dispose, so a template
        /// change reloads the list of every live instance.
        /// </summary>
        private static AccountingTemplatesClass _accClass;

        internal Button btnRefresh;
        internal Button btnAddTemplate;
        internal Button btnTemplate;
        internal UltraTextEditor txtReadonly;
        internal UltraComboEditor CboTemplate;
        internal ComboBox cboTemplateGroup;

        /// <summary>
        /// Raised with the new template, with null when the combo has no selection, or with the
        /// blank first entry when the user picks it.
        /// </summary>
        public event SelectedChangedEventHandler SelectedChanged;

        /// <summary>
        /// While true, CboTemplate value changes are ignored. Every load sets it, and only
        /// CboTemplate_Click, CboTemplate_Enter and Up/Down in CboTemplate_KeyDown clear it.
        /// </summary>
        private bool _disableEvents = false;
        private AccountingTemplateEntity _SelectedItem = null;
        private System.ComponentModel.IContainer components = null;

        public ctrlCBOAccountingTemplate()
        {
            InitializeComponent();
        }

        private void OnSelectedChanged(AccountingTemplateEntity item)
        {
            if (SelectedChanged != null)
                SelectedChanged.Invoke(item);
        }

        public void DeInitialize()
        {
        }

        /// <summary>
        /// Folds both "nothing selected" and "the blank entry selected" into Guid.Empty, so callers
        /// need only one test.
        /// </summary>
        public Guid SelectedId
        {
            get
            {
                if (_SelectedItem == null)
                    return Guid.Empty;
                else if (_SelectedItem.id.Equals(Guid.Empty))
                    return Guid.Empty;
                else
                    return _SelectedItem.id;
            }
        }

        public bool ShowButtons
        {
            get { return btnTemplate.Visible; }
            set { btnTemplate.Visible = value; }
        }

        public bool AllowAddNew
        {
            get { return btnAddTemplate.Visible; }
            set { btnAddTemplate.Visible = value; }
        }

        /// <summary>
        /// Call before use. Without it _accClass may still be null, and LoadTemplates would fail
        /// when it enumerates the templates.
        /// </summary>
        public void Initialize()
        {
            try
            {
                if (_accClass == null)
                {
                    _accClass = new AccountingTemplatesClass(SharedSession.Session, true);
                    // The shared class outlives a company, but its own ClearCache stops listening after the first
                    // clear; each clear of all caches is handed on here, so the next company reads its own templates.
                    SharedSession.Session.Invoices.onClearAllCache += () => _accClass.ClearCache();
                }
                // Removing before adding keeps one subscription per instance, even when Initialize
                // is called more than once.
                _accClass.AccountingTemplateChanged -= new AccountingTemplateChangedEventHandler(AccountingTemplatesClass_AccountingTemplateChanged);
                _accClass.AccountingTemplateChanged += new AccountingTemplateChangedEventHandler(AccountingTemplatesClass_AccountingTemplateChanged);
                // The add button follows the user's write permission on TEMPLATES.
                AllowAddNew = SharedSession.Session.AccessControl.Permissions.GetPermission("TEMPLATES").Write;
                LoadTemplates();
            }
            catch (Exception ex)
            {
                SharedSession.Session.Exceptions.Report("ctrlCBOAccountingTemplate.Initialize(): " + ex.Message, ex);
            }
        }

        private void AccountingTemplatesClass_AccountingTemplateChanged(Guid templateID)
        {
            LoadTemplates(CollectionLoadOption.UseCache);
        }

        private void LoadTemplates()
        {
            LoadTemplates(CollectionLoadOption.UseCache);
        }

        /// <summary>
        /// Refills the combo with a blank entry, then each template that ValidateListTemplate
        /// accepts for the current creditor. The mode chooses between the cache and a reload.
        /// </summary>
        public void LoadTemplates(CollectionLoadOption mode)
        {
            // Any failure to read KreditorNo from the current invoice row, such as no current row,
            // leaves the creditor empty instead of stopping the load.
            string creditorNo = "";
            try
            {
                creditorNo = SharedSession.Session.Invoices.CurrentRow["KreditorNo"].ToString();
            }
            catch
            {
                creditorNo = "";
            }

            // Clearing and refilling change the combo's value; the flag keeps those changes from
            // being taken as user selections.
            _disableEvents = true;
            CboTemplate.Clear();
            CboTemplate.Items.Clear();

            // A blank entry with id Guid.Empty always sits at index 0. It gives the user a "no
            // template" choice and is the fallback selection.
            AccountingTemplateEntity emptyTemplate = new AccountingTemplateEntity(ref SharedSession.Session);
            emptyTemplate.Active = false;
            emptyTemplate.id = Guid.Empty;
            emptyTemplate.Name = "";
            emptyTemplate.IsPrivate = false;
            CboTemplate.Items.Add(emptyTemplate);

            foreach (AccountingTemplateEntity template in _accClass.GetAccountingTemplates(mode))
            {
                if (_accClass.ValidateListTemplate(template, creditorNo, false))
                {
                    CboTemplate.Items.Add(template);
                }
                // Re-selects the previously selected template by id, so a reload keeps the current
                // choice when it is still there.
                if (_SelectedItem != null)
                {
                    if (template.id.Equals(_SelectedItem.id))
                        CboTemplate.Value = template;
                }
            }

            // If no id matched, for example on the first load, the blank entry at index 0 becomes
            // selected.
            if (CboTemplate.SelectedItem == null)
                CboTemplate.SelectedIndex = 0;
        }

        public bool ReadOnly
        {
            get { return txtReadonly.Visible; }
            // True swaps the combo for the read-only text box and hides the add button. False
            // shows the combo again but leaves btnAddTemplate as it is.
            set
            {
                if (value)
                {
                    txtReadonly.Visible = true;
                    CboTemplate.Visible = false;
                    btnAddTemplate.Visible = false;
                    CboTemplate.Enabled = false;
                    cboTemplateGroup.Visible = false;
                    cboTemplateGroup.Items.Clear();
                }
                else
                {
                    txtReadonly.Visible = false;
                    CboTemplate.Visible = true;
                    CboTemplate.Enabled = true;
                    CboTemplate.Top = 0;
                    CboTemplate.Left = 0;
                }
            }
        }

        public AccountingTemplateEntity SelectedItem
        {
            get { return _SelectedItem; }
        }

        /// <summary>
        /// Clears the selection without raising SelectedChanged.
        /// </summary>
        public void ClearSelected()
        {
            txtReadonly.Text = "";
            CboTemplate.SelectedItem = null;
            _SelectedItem = null;
            cboTemplateGroup.Items.Clear();
        }

        /// <summary>
        /// Guid.Empty only clears the text and the group list, and leaves _SelectedItem unchanged.
        /// Any other id reloads from the cache and selects the first item with that id. If none
        /// matches, _SelectedItem stays as it was.
        /// </summary>
        public void SetTemplateSelectedById(Guid templateId)
        {
            txtReadonly.Text = "";
            cboTemplateGroup.Items.Clear();
            if (templateId == Guid.Empty)
                return;

            // Events stay off, so selecting here never raises SelectedChanged; btnTemplate_Click
            // raises it itself when the selection changed.
            _disableEvents = true;
            txtReadonly.Text = "";
            LoadTemplates();

            foreach (ValueListItem item in CboTemplate.Items)
            {
                AccountingTemplateEntity template = item.DataValue as AccountingTemplateEntity;
                if (template.id.Equals(templateId))
                {
                    CboTemplate.SelectedItem = item;
                    txtReadonly.Text = template.Name;
                    _SelectedItem = template;
                    return;
                }
            }
        }

        /// <summary>
        /// Reloads and re-selects the current template. With nothing selected, it only clears the
        /// text and the group list.
        /// </summary>
        public void RefreshData()
        {
            SetTemplateSelectedById(_SelectedItem != null ? _SelectedItem.id : Guid.Empty);
        }

        private void btnRefresh_Click(object sender, EventArgs e)
        {
            RefreshData();
        }

        private void btnAddTemplate_Click(object sender, EventArgs e)
        {
            // The editor opens with a freshly generated id. The list is reloaded from source
            // however the dialog closes.
            frmAccountingTemplate form = new frmAccountingTemplate();
            form.Initialize(Guid.NewGuid());
            form.ShowDialog(this);
            LoadTemplates(CollectionLoadOption.ForceReload);
        }

        /// <summary>
        /// Opens the template list in search mode, filtered by the current invoice's creditor. Only
        /// a template returned with OK is applied.
        /// </summary>
        private void btnTemplate_Click(object sender, EventArgs e)
        {
            string creditorNo = "";
            try
            {
                creditorNo = SharedSession.Session.Invoices.CurrentRow["KreditorNo"].ToString();
            }
            catch
            {
                creditorNo = "";
            }

            frmAccountingTemplates form = new frmAccountingTemplates();
            form.Initialize(true, creditorNo);
            AccountingTemplateEntity selectedTemplate = null;
            if (form.ShowDialog(this) == DialogResult.OK)
                selectedTemplate = form.SelectedTemplate;
            if (selectedTemplate != null)
            {
                AccountingTemplateEntity previous = _SelectedItem;
                SetTemplateSelectedById(selectedTemplate.id);
                // SelectedChanged fires only when the selection actually changed, for example not
                // when the user picks the template that was already selected.
                if (!object.Equals(previous, _SelectedItem))
                    OnSelectedChanged(_SelectedItem);
            }
        }

        /// <summary>
        /// Wired to ValueChanged. For example, picking the blank entry gives a DataValue with id
        /// Guid.Empty, not null, so SelectedChanged fires with that entry and SelectedId then
        /// returns Guid.Empty.
        /// </summary>
        private void CboTemplate_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                if (CboTemplate.Items.Count == 0)
                    return;
                if (_disableEvents)
                    return;
                if (CboTemplate.SelectedItem == null)
                {
                    _SelectedItem = null;
                    OnSelectedChanged(null);
                    return;
                }
                // Re-selecting the template that is already selected raises nothing.
                if (_SelectedItem != null)
                    if (_SelectedItem.Equals((AccountingTemplateEntity)CboTemplate.SelectedItem.DataValue))
                        return;
                _SelectedItem = (AccountingTemplateEntity)CboTemplate.SelectedItem.DataValue;
                OnSelectedChanged(_SelectedItem);
            }
            catch (Exception ex)
            {
                SharedSession.Session.Exceptions.Report("ctrlCBOAccountingTemplate.SelectedIndexChanged():" + ex.Message, ex);
            }
        }

        private void CboTemplate_Click(object sender, EventArgs e)
        {
            _disableEvents = false;
        }

        /// <summary>
        /// Each time focus arrives, the list is reloaded from source before user changes are
        /// accepted again.
        /// </summary>
        private void CboTemplate_Enter(object sender, EventArgs e)
        {
            LoadTemplates(CollectionLoadOption.ForceReload);
            _disableEvents = false;
        }

        private void CboTemplate_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Up || e.KeyCode == Keys.Down)
                _disableEvents = false;
        }

        /// <summary>
        /// Detaches this instance from the static template source. Otherwise the shared object
        /// would keep a reference to the disposed control and still call LoadTemplates on it.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            if (disposing && _accClass != null)
                _accClass.AccountingTemplateChanged -= new AccountingTemplateChangedEventHandler(AccountingTemplatesClass_AccountingTemplateChanged);
            base.Dispose(disposing);
        }

        /// <summary>
        /// Every button and txtReadonly dock to the edges, so the layout follows the control's
        /// size. btnTemplate and btnRefresh start hidden.
        /// </summary>
        private void InitializeComponent()
        {
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            this.btnAddTemplate = new Button();
            this.btnTemplate = new Button();
            this.txtReadonly = new UltraTextEditor();
            this.CboTemplate = new UltraComboEditor();
            this.cboTemplateGroup = new ComboBox();
            this.btnRefresh = new Button();
            ((System.ComponentModel.ISupportInitialize)(this.txtReadonly)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.CboTemplate)).BeginInit();
            this.SuspendLayout();
            //
            // btnAddTemplate
            //
            this.btnAddTemplate.Dock = DockStyle.Right;
            this.btnAddTemplate.Location = new Point(1220, 0);
            this.btnAddTemplate.Margin = new Padding(4, 5, 4, 5);
            this.btnAddTemplate.Name = "btnAddTemplate";
            this.btnAddTemplate.Size = new Size(24, 172);
            this.btnAddTemplate.TabIndex = 10;
            this.btnAddTemplate.TabStop = false;
            this.btnAddTemplate.Text = "+";
            this.btnAddTemplate.UseVisualStyleBackColor = true;
            this.btnAddTemplate.Click += new EventHandler(this.btnAddTemplate_Click);
            //
            // btnTemplate
            //
            this.btnTemplate.Dock = DockStyle.Right;
            this.btnTemplate.Location = new Point(1244, 0);
            this.btnTemplate.Margin = new Padding(4, 5, 4, 5);
            this.btnTemplate.Name = "btnTemplate";
            this.btnTemplate.Size = new Size(24, 172);
            this.btnTemplate.TabIndex = 8;
            this.btnTemplate.TabStop = false;
            this.btnTemplate.Text = "...";
            this.btnTemplate.UseVisualStyleBackColor = true;
            this.btnTemplate.Visible = false;
            this.btnTemplate.Click += new EventHandler(this.btnTemplate_Click);
            //
            // txtReadonly
            //
            appearance1.BackColor = Color.LightSteelBlue;
            appearance1.ForeColor = Color.Black;
            this.txtReadonly.Appearance = appearance1;
            this.txtReadonly.BackColor = Color.LightSteelBlue;
            this.txtReadonly.Dock = DockStyle.Top;
            this.txtReadonly.ForeColor = Color.Black;
            this.txtReadonly.Location = new Point(0, 0);
            this.txtReadonly.Margin = new Padding(4, 5, 4, 5);
            this.txtReadonly.Name = "txtReadonly";
            this.txtReadonly.ReadOnly = true;
            this.txtReadonly.Size = new Size(1196, 21);
            this.txtReadonly.TabIndex = 12;
            this.txtReadonly.Visible = false;
            //
            // CboTemplate
            //
            this.CboTemplate.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend;
            this.CboTemplate.Dock = DockStyle.Top;
            this.CboTemplate.Location = new Point(148, 21);
            this.CboTemplate.Margin = new Padding(4, 5, 4, 5);
            this.CboTemplate.Name = "CboTemplate";
            this.CboTemplate.Size = new Size(1048, 21);
            this.CboTemplate.TabIndex = 13;
            this.CboTemplate.ValueChanged += new EventHandler(this.CboTemplate_SelectedIndexChanged);
            this.CboTemplate.Click += new EventHandler(this.CboTemplate_Click);
            this.CboTemplate.Enter += new EventHandler(this.CboTemplate_Enter);
            this.CboTemplate.KeyDown += new KeyEventHandler(this.CboTemplate_KeyDown);
            //
            // cboTemplateGroup
            //
            this.cboTemplateGroup.Dock = DockStyle.Left;
            this.cboTemplateGroup.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboTemplateGroup.DropDownWidth = 200;
            this.cboTemplateGroup.FormattingEnabled = true;
            this.cboTemplateGroup.Location = new Point(0, 21);
            this.cboTemplateGroup.Margin = new Padding(4, 5, 4, 5);
            this.cboTemplateGroup.Name = "cboTemplateGroup";
            this.cboTemplateGroup.Size = new Size(148, 21);
            this.cboTemplateGroup.TabIndex = 14;
            this.cboTemplateGroup.Visible = false;
            //
            // btnRefresh
            //
            this.btnRefresh.Dock = DockStyle.Right;
            this.btnRefresh.Image = Properties.Resources.RepeatHS;
            this.btnRefresh.Location = new Point(1196, 0);
            this.btnRefresh.Margin = new Padding(4, 5, 4, 5);
            this.btnRefresh.Name = "btnRefresh";
            this.btnRefresh.Size = new Size(24, 172);
            this.btnRefresh.TabIndex = 9;
            this.btnRefresh.TabStop = false;
            this.btnRefresh.UseVisualStyleBackColor = true;
            this.btnRefresh.Visible = false;
            this.btnRefresh.Click += new EventHandler(this.btnRefresh_Click);
            //
            // ctrlCBOAccountingTemplate
            //
            this.AutoScaleMode = AutoScaleMode.Inherit;
            this.Controls.Add(this.CboTemplate);
            this.Controls.Add(this.cboTemplateGroup);
            this.Controls.Add(this.txtReadonly);
            this.Controls.Add(this.btnRefresh);
            this.Controls.Add(this.btnAddTemplate);
            this.Controls.Add(this.btnTemplate);
            this.Margin = new Padding(4, 5, 4, 5);
            this.Name = "ctrlCBOAccountingTemplate";
            this.Size = new Size(1268, 172);
            ((System.ComponentModel.ISupportInitialize)(this.txtReadonly)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.CboTemplate)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
