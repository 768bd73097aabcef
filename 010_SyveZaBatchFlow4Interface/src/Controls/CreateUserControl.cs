/*
 * Builds the form that creates a user, or attaches one, and links them to companies with one
 * template per company. The host sets Editing, user and userSetting, then calls initialize.
 * initialize translates the labels, loads the languages, shows or hides the AD login row and
 * builds one attachment row per admin company. The add and edit buttons on a row open a
 * RoleEditingControl on the parent. When that control reports a new template, the company's row is
 * rebuilt and the new template is selected. Create validates the input, sends one CreateUserDTO to
 * the API and, if it succeeds, removes this control and raises its events.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Syveza.BFOnline.Library.DTO;
using static Syveza.SharedSession;
using DevExpress.LookAndFeel;
using SyveZa.BatchFlow4.Interface.DTO;
using Syveza.BFOnline.Library;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public partial class CreateUserControl : UserControl
    {
        /// <summary>
        /// Raised by both create and cancel after the control has left its parent. It is called
        /// with Invoke and no null check, so it throws NullReferenceException unless a handler is
        /// attached.
        /// </summary>
        public event EventHandler CloseControl;
        /// <summary>
        /// Raised only after a successful create, right after CloseControl.
        /// </summary>
        public event EventHandler HandleChangeEvent;
        /// <summary>
        /// Read only when Editing is true: it prefills the name and e-mail, and userSetting.Id
        /// chooses which company row starts checked.
        /// </summary>
        public User user { get; set; }
        public CompanyUserSetting userSetting { get; set; }
        /// <summary>
        /// Read by setLabels during initialize, so it must be set before initialize is called to
        /// affect the header, button text and read-only state.
        /// </summary>
        public bool Editing { get; set; }

        public CreateUserControl()
        {
            InitializeComponent();
        }

        private void setLabels()
        {
            if (!Editing)
            {
                this.lblHeader.Text = Session.Translate.GetText("CREATE_USER");
                this.btnCreateUser.Text = Session.Translate.GetText("CREATE");
            }
            else
            {
                this.lblHeader.Text = Session.Translate.GetText("ATTACH_USER");
                this.btnCreateUser.Text = Session.Translate.GetText("ADD");
            }
            this.layoutFullName.Text = Session.Translate.GetText("FULL_NAME");
            this.layoutEmail.Text = Session.Translate.GetText("EMAIL");
            this.layoutLanguage.Text = Session.Translate.GetText("LANGUAGE");
            this.layoutAttachCompanies.Text = Session.Translate.GetText("ATTACH_COMPANIES");
            this.btnCancel.Text = Session.Translate.GetText("CANCEL");

            // Prefill and locking need all three conditions. If Editing is true but either object
            // is null, the header still reads ATTACH_USER while the fields stay empty and
            // editable.
            if (Editing && userSetting != null && user != null)
            {
                this.txtFullName.Text = user.Name;
                this.txtEmail.Text = user.eMail;
                this.txtEmail.ReadOnly = true;
                this.txtFullName.ReadOnly = true;
            }
            else
            {

                this.txtEmail.ReadOnly = false;
                this.txtFullName.ReadOnly = false;
            }
        }

        /// <summary>
        /// Fetches the full admin company list again and picks the entry by id, then loads its
        /// templates. The row it returns is unchecked with no role, so the caller must apply any
        /// selection afterwards.
        /// </summary>
        public UserAttachment fetchUserAttachment(Guid companyId)
        {
            List<CustomerInfo> customerInfos = Session.ApiClient.GetAdminCompanies();
            CustomerInfo company = customerInfos.Where(x => x.Id == companyId).FirstOrDefault();
            List<User_Create_Template_DTO> templates = Session.ApiClient.ListAllUserTemplateForCompany(company.Id);
            return new UserAttachment()
            {
                companyId = company.Id,
                companyName = company.DisplayName,
                isChecked = false,
                selectedRole = Guid.Empty,
                roles = templates
            };
        }

        /// <summary>
        /// Makes one GetAdminCompanies call plus one template call for each company, so the cost
        /// grows with the number of companies. The optional arguments preselect a template for one
        /// company.
        /// </summary>
        public void fetchAttatchments(string companyId = null, User_Create_Template_DTO selectedTemplate = null)
        {
            List<UserAttachment> attachments = new List<UserAttachment>();
            List<CustomerInfo> customerInfos = Session.ApiClient.GetAdminCompanies();
            customerInfos.ForEach(x =>
            {
                List<User_Create_Template_DTO> templates = Session.ApiClient.ListAllUserTemplateForCompany(x.Id);
                UserAttachment attachment = new UserAttachment()
                {
                    companyId = x.Id,
                    companyName = x.DisplayName,
                    isChecked = false,
                    selectedRole = Guid.Empty,
                    roles = templates
                };

                // Both arguments are needed before the parse. new Guid throws FormatException if
                // companyId is not in GUID form.
                if (companyId != null && selectedTemplate != null)
                    if (new Guid(companyId) == x.Id)
                        attachment.selectedRole = selectedTemplate.Id;

                // Pre-checks the row whose company id matches userSetting.Id. With no userSetting,
                // every row starts unchecked.
                if (userSetting != null && attachment.companyId == userSetting.Id)
                    attachment.isChecked = true;

                attachments.Add(attachment);
            });

            // repoItems is emptied before the list is replaced, so items built by an earlier call
            // do not carry over.
            attachCompaniesControl1.repoItems.Clear();
            attachCompaniesControl1.userAttachments = attachments;
        }

        private void loadLanguages()
        {
            List<LanguageInfo> languageInfos = Session.ApiClient.GetLanguages();

            this.cmboLanguage.Properties.ValueMember = "Id";
            this.cmboLanguage.Properties.DisplayMember = "Description";
            this.cmboLanguage.Properties.ShowHeader = false;
            this.cmboLanguage.Properties.AutoHeight = true;
            this.cmboLanguage.Properties.DataSource = languageInfos;

            // The dropdown shows at most 7 rows: 3 languages give 3 rows, 12 give 7 with
            // scrolling.
            if (languageInfos.Count >= 7)
                this.cmboLanguage.Properties.DropDownRows = 7;
            else
                this.cmboLanguage.Properties.DropDownRows = languageInfos.Count;

            // Preselects the signed-in user's language key. Otherwise the editor stays empty and
            // shows NullText "".
            if (Session.Users.CurrentUser.UserInfo != null)
                this.cmboLanguage.EditValue = Session.Users.CurrentUser.UserInfo.LanguageKey;
        }

        /// <summary>
        /// Call this once: each call subscribes the add and edit handlers again. fetchAttatchments
        /// must run before attachCompaniesControl1.initialize so that the rows exist when the child
        /// control sets itself up.
        /// </summary>
        public void initialize()
        {
            setButtons();
            setLabels();
            loadLanguages();

            // The AD login field is shown only when the API reports AD login in use. Otherwise it
            // stays hidden, as set in the designer.
            if (Session.ApiClient.UsesAdLogin())
                layoutAdLogin.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            else
                layoutAdLogin.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;

            fetchAttatchments();
            attachCompaniesControl1.ButtonAddClicked += AttachCompaniesControl1_ButtonAddClicked;
            attachCompaniesControl1.ButtonEditClicked += AttachCompaniesControl1_ButtonEditClicked;
            attachCompaniesControl1.initialize(null);
        }

        /// <summary>
        /// Opens the editor for an existing role and hands it e.CompanyRole. The editor is centred
        /// in the parent: a 1000x800 parent and a 400x300 editor give (300, 250).
        /// </summary>
        private void AttachCompaniesControl1_ButtonEditClicked(object sender, ButtonEditArgs e)
        {
            RoleEditingControl roleEditing = new RoleEditingControl();
            roleEditing.companyName = e.companyName;
            roleEditing.CompanyId = e.companyId;
            roleEditing.Visible = true;
            roleEditing.Location = new System.Drawing.Point(this.Parent.Width / 2 - roleEditing.Width / 2, this.Parent.Height / 2 - roleEditing.Height / 2);
            roleEditing.Anchor = AnchorStyles.None;
            roleEditing.role = e.CompanyRole;
            roleEditing.TemplateAddedEvent += EditingControl_TemplateAddedEvent;
            roleEditing.initialize();
            this.Parent.Controls.Add(roleEditing);
            roleEditing.BringToFront();
        }

        /// <summary>
        /// UpdateRepoEditor runs first so the new template is in the company's list before
        /// SetTemplate selects it.
        /// </summary>
        private void EditingControl_TemplateAddedEvent(object sender, TemplateCreatedEventArgs e)
        {
            UserAttachment attachment = fetchUserAttachment(e.companyId);
            if (attachment != null)
            {
                attachCompaniesControl1.UpdateRepoEditor(e.companyId, attachment);
                attachCompaniesControl1.SetTemplate(e.companyId, e.CreatedTemplate);
            }
        }

        private void AttachCompaniesControl1_ButtonAddClicked(object sender, ButtonAddArgs e)
        {
            RoleEditingControl roleEditing = new RoleEditingControl();
            roleEditing.companyName = e.companyName;
            roleEditing.CompanyId = e.companyId;
            roleEditing.Visible = true;
            // Same centring as the edit handler, moved 63 pixels lower.
            roleEditing.Location = new System.Drawing.Point(this.Parent.Width / 2 - roleEditing.Width / 2, this.Parent.Height / 2 - roleEditing.Height / 2 + 63);
            roleEditing.Anchor = AnchorStyles.None;
            roleEditing.TemplateAddedEvent += EditingControl_TemplateAddedEvent;
            roleEditing.initialize();
            this.Parent.Controls.Add(roleEditing);
            roleEditing.BringToFront();
        }

        /// <summary>
        /// Detaches both buttons from layoutControl2's style controller and gives them the
        /// UltraFlat style, with the default look and feel turned off.
        /// </summary>
        private void setButtons()
        {
            this.btnCreateUser.LookAndFeel.SetStyle(LookAndFeelStyle.UltraFlat, false, false);
            this.btnCreateUser.StyleController = null;
            this.btnCancel.LookAndFeel.SetStyle(LookAndFeelStyle.UltraFlat, false, false);
            this.btnCancel.StyleController = null;
        }

        /// <summary>
        /// Checks run in order: e-mail, name, at least one checked company, then a template for
        /// each checked company. The first failure stops the create; a bad field gets a red border
        /// and focus, a company problem gets a dialog.
        /// </summary>
        private void btnCreateUser_Click(object sender, EventArgs e)
        {
            if (!IsValidEmail(this.txtEmail.Text))
            {
                this.txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.Red;
                this.txtEmail.Focus();
                return;
            }
            else
            {
                this.txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.DarkGray;
            }

            // The name is trimmed only for this empty check; the untrimmed text is what gets sent.
            if (this.txtFullName.Text.Trim().Length == 0)
            {
                this.txtFullName.Properties.Appearance.BorderColor = System.Drawing.Color.Red;
                this.txtFullName.Focus();
                return;
            }
            else
            {
                this.txtFullName.Properties.Appearance.BorderColor = System.Drawing.Color.DarkGray;
            }

            // Language becomes "" when no language is selected.
            CreateUserDTO user = new CreateUserDTO()
            {
                Name = this.txtFullName.Text,
                Email = this.txtEmail.Text,
                Language = this.cmboLanguage.EditValue != null ? this.cmboLanguage.EditValue.ToString() : "",
                Companies = new List<UserCompanyAttachDTO>(),
                AdLogin = txtAdLogin.Text
            };

            foreach (UserAttachment userSettings in attachCompaniesControl1.userAttachments)
            {
                if (userSettings.isChecked)
                {
                    UserCompanyAttachDTO dto = new UserCompanyAttachDTO();
                    dto.CompanyId = userSettings.companyId;
                    dto.TemplateId = userSettings.selectedRole;
                    user.Companies.Add(dto);
                }
            }

            if (user.Companies.Count == 0)
            {
                showNoCompanyDialog();
                return;
            }
            // Guid.Empty in selectedRole means no template was chosen for that checked company.
            if (user.Companies.Where(x => x.TemplateId == Guid.Empty).Count() > 0)
            {
                showMissingTemplateDialog();
                return;
            }

            // When the API returns false, nothing happens: no message is shown and the control
            // stays open for another try.
            bool response = Session.ApiClient.CreateUserTemplate(user);

            if (response)
            {
                showSuccessDialog();
                // The control removes itself from its parent before raising CloseControl and then
                // HandleChangeEvent.
                this.Parent.Controls.Remove(this);
                CloseControl.Invoke(sender, e);
                HandleChangeEvent.Invoke(sender, e);
            }
        }

        /// <summary>
        /// Each dialog helper looks up the CompanySelectionForm through the parent. If none is
        /// found, no message is shown.
        /// </summary>
        private void showNoCompanyDialog()
        {
            CompanySelectionForm companySelectionForm = DialogControl.GetHeaderWindowControl<CompanySelectionForm>(this.Parent, typeof(CompanySelectionForm));
            if (companySelectionForm != null)
            {
                companySelectionForm.OpenDialog(Session.Translate.GetText("ERROR"), Session.Translate.GetText("USER_CREATE_NO_COMPANY_SELECTED"), null, null);
            }
        }

        private void showMissingTemplateDialog()
        {
            CompanySelectionForm companySelectionForm = DialogControl.GetHeaderWindowControl<CompanySelectionForm>(this.Parent, typeof(CompanySelectionForm));
            if (companySelectionForm != null)
            {
                companySelectionForm.OpenDialog(Session.Translate.GetText("ERROR"), Session.Translate.GetText("USER_CREATE_NO_TEMPLATE_SELECTED"), null, null);
            }
        }

        private void showSuccessDialog()
        {
            CompanySelectionForm companySelectionForm = DialogControl.GetHeaderWindowControl<CompanySelectionForm>(this.Parent, typeof(CompanySelectionForm));
            if (companySelectionForm != null)
            {
                companySelectionForm.OpenDialog(Session.Translate.GetText("SUCCESS"), Session.Translate.GetText("USER_CREATED_SUCCESS_MESSAGE"), null, null);
            }
        }


        /// <summary>
        /// Removes the control and raises only CloseControl, so HandleChangeEvent is not triggered.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.Parent.Controls.Remove(this);
            CloseControl.Invoke(sender, e);
        }

        /// <summary>
        /// Empty text returns false before EmailAddressAttribute runs. Any exception, such as one
        /// from null text, also yields false. Text with no @, such as "abc", is rejected.
        /// </summary>
        private bool IsValidEmail(string email)
        {
            try
            {
                if (email.Length == 0)
                    return false;

                var addr = new System.ComponentModel.DataAnnotations.EmailAddressAttribute().
                   IsValid(email);
                if (addr)
                    return true;
                else
                    return false;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Re-checks on every edit so the border turns red or grey while typing.
        /// </summary>
        private void txtEmail_EditValueChanged(object sender, EventArgs e)
        {
            if (IsValidEmail(this.txtEmail.Text))
            {
                this.txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.DarkGray;
            }
            else
                this.txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.Red;
        }

        /// <summary>
        /// Repeats the check when focus leaves the field, using the same colours as the edit
        /// handler.
        /// </summary>
        private void txtEmail_Leave(object sender, EventArgs e)
        {
            if (IsValidEmail(this.txtEmail.Text))
            {
                this.txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.DarkGray;
            }
            else
                this.txtEmail.Properties.Appearance.BorderColor = System.Drawing.Color.Red;
        }
    }
}
