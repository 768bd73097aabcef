/*
 * Shows the current user's profile, password, language and out-of-office settings, and writes
 * edits back through Session.ApiClient. The constructor only builds and restyles the controls. A
 * host must call initialize before use: it translates captions, shows or hides sections from the
 * client's AD-login, two-factor and mileage flags, and fills the editors from
 * Session.Users.CurrentUser and API lookups. Profile saving and password changing are separate
 * button paths. Closing and phone editing are raised as events for the host, which passes a new
 * number back through SetNewValidatedPhoneNumber.
 */
using Syveza.BFOnline.Library;
using Syveza.BFOnline.Library.DTO;
using static Syveza.SharedSession;
using System;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public partial class ProfileSettings : UserControl
    {
        /// <summary>
        /// Raised by the close button. It is also raised after a profile save, but only when a
        /// CompanySelectionForm header is found above this control.
        /// </summary>
        public event EventHandler CloseButtonClicked;
        /// <summary>
        /// Raised by the edit-phone button. This control does no phone editing itself, and
        /// SetNewValidatedPhoneNumber is the only way to push a result back.
        /// </summary>
        public event EventHandler OpenValidatedPhoneDialog;

        /// <summary>
        /// Languages bound to lookupLanguage. initialize calls the API only while this list is
        /// empty, so the first non-empty result is reused on later calls, while an empty result
        /// makes the next initialize ask again.
        /// </summary>
        public System.Collections.Generic.List<LanguageInfo> languages = new System.Collections.Generic.List<LanguageInfo>();


        public ProfileSettings()
        {
            InitializeComponent();
            // Must follow InitializeComponent, because it restyles buttons that the designer code
            // creates.
            setButtons();
        }

        /// <summary>
        /// Gives the three coloured buttons the UltraFlat look and detaches them from their layout
        /// StyleController, so they draw with their own look and feel rather than the layout
        /// control's.
        /// </summary>
        private void setButtons()
        {
            btnSaveChanges.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);
            btnSaveChanges.StyleController = null;
            btnSaveChanges.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;

            btnSavePassword.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);
            btnSavePassword.StyleController = null;
            btnSavePassword.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;

            btnEditPhoneNumber.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);
            btnEditPhoneNumber.StyleController = null;
            btnEditPhoneNumber.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
        }

        /// <summary>
        /// Replaces the designer's fixed captions with text looked up by key. It runs from
        /// initialize and again after a language change on save, so a caption missing here stays in
        /// its previous language. Item indexes 0 and 1 follow the designer's order: unlimited
        /// first, interval second.
        /// </summary>
        private void setCaptions()
        {
            lblProfile.Text = Session.Translate.GetText("PROFILE");
            layoutFullName.Text = Session.Translate.GetText("NAME");
            layoutEmail.Text = Session.Translate.GetText("EMAIL");
            layoutLogin.Text = Session.Translate.GetText("USERLOGIN");


            lblSecurity.Text = Session.Translate.GetText("SECURITY");
            lblChangePassword.Text = Session.Translate.GetText("CHANGE_PWD");
            layoutCurrentPassword.Text = Session.Translate.GetText("CURRENTPASSWORD");
            layoutNewPassword.Text = Session.Translate.GetText("NEWPASSWORD");
            layoutConfirmPassword.Text = Session.Translate.GetText("REPEATPASSWORD");
            btnSavePassword.Text = Session.Translate.GetText("PASSWORD_SAVE");

            lblLanguage.Text = Session.Translate.GetText("LANGUAGES");
            layoutLanguage.Text = Session.Translate.GetText("LANGUAGES");

            lblOutOfOffice.Text = Session.Translate.GetText("OUTOFOFFICE");
            useOutOfOffice.Properties.OnText = Session.Translate.GetText("OUTOFOFFICE_USE");
            useOutOfOffice.Properties.NullText = Session.Translate.GetText("OUTOFOFFICE_USE");
            useOutOfOffice.Properties.OffText = Session.Translate.GetText("OUTOFOFFICE_USE");
            radioGroup1.Properties.Items[0].Description = Session.Translate.GetText("OUTOFOFFICE_UNLIMITED");
            radioGroup1.Properties.Items[1].Description = Session.Translate.GetText("OUTOFOFFICE_TIME_INTERVAL");
            lblStartTime.Text = Session.Translate.GetText("OUTOFOFFICE_START_TIME");
            lblEndTime.Text = Session.Translate.GetText("OUTOFOFFICE_END_TIME");
            lblSelectOutOfOffice.Text = Session.Translate.GetText("OUTOFOFFICE_SUBSTITUTES");
            btnSaveChanges.Text = Session.Translate.GetText("SAVE_CHANGES");


            btnEditPhoneNumber.Text = Session.Translate.GetText("EDIT");
            layoutPhoneNumber.Text = Session.Translate.GetText("BATCHWEB_LBL_PHONE_NUMBER");
            layoutCarRegNo.Text = Session.Translate.GetText("BATCHTRAVEL_REGNO");

            hyperlinkNewsletter.Text = Session.Translate.GetText("NEWSLETTER_SIGNUP");

            // The nested out-of-office control translates its own captions, so it is refreshed in
            // the same pass.
            outOfOfficeControl1.SetCaptions();
        }


        public void initialize()
        {
            setCaptions();

            // With AD login, the AD field is shown and the password headings, fields and button
            // listed here are hidden; without it, the reverse.
            if (Session.ApiClient.UsesAdLogin())
            {
                layoutAdLogin.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                lblSecurity.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                lblChangePassword.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                layoutCurrentPassword.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                layoutConfirmPassword.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                layoutSavePassword.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }
            else
            {
                layoutAdLogin.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                lblSecurity.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                lblChangePassword.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                layoutCurrentPassword.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                layoutConfirmPassword.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                layoutSavePassword.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            }


            // The phone number and its edit button appear only when two-factor is in use.
            if (Session.ApiClient.UsesTwoFactor())
            {
                layoutEditPhoneButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                layoutPhoneNumber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            }
            else
            {
                layoutEditPhoneButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                layoutPhoneNumber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }

            // The visibility set here is later read as the test for loading and saving mileage
            // settings.
            if (Session.ApiClient.UserHasMilage())
            {
                layoutCarRegNo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            }
            else
            {
                layoutCarRegNo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }


            // Fields are recopied from the session user on every initialize, so unsaved edits are
            // discarded.
            txtAdLogin.Text = Session.Users.CurrentUser.UserInfo.Ad;
            txtFullName.Text = Session.Users.CurrentUser.UserInfo.Name;
            txtEmail.Text = Session.Users.CurrentUser.UserInfo.eMail;
            txtPhoneNumber.Text = Session.Users.CurrentUser.UserInfo.ValidatedPhone;
            txtLogin.Text = Session.Users.CurrentUser.UserInfo.Login;

            // The lookup's value member is Id, so setting EditValue to the user's LanguageKey
            // preselects the row whose Id matches.
            if (languages.Count == 0)
            {
                languages = Session.ApiClient.GetLanguages();
                
                if (languages.Count > 0)
                {
                    bindingLanguages.DataSource = languages;
                    this.lookupLanguage.Properties.DisplayMember = "Description";
                    this.lookupLanguage.Properties.ValueMember = "Id";
                    lookupLanguage.Properties.AutoHeight = true;
                    lookupLanguage.EditValue = Session.Users.CurrentUser.UserInfo.LanguageKey;
                }
            }

            // Reuses the visibility set above instead of asking the API again. A null settings
            // result clears the box, so no earlier value is left behind.
            if (layoutCarRegNo.Visibility == DevExpress.XtraLayout.Utils.LayoutVisibility.Always)
            {
                var milageSettings = Session.ApiClient.GetMileageSettings();
                if (milageSettings != null) txtCarRegNo.Text = milageSettings.DefaultRegNo;
                else txtCarRegNo.Text = "";
            }

            // A missing record becomes a default OutOfOfficeInfo, so the lines below can read its
            // fields.
            var ooo = Session.ApiClient.GetOutOfOfficeInfo();
            if (ooo == null) ooo = new OutOfOfficeInfo();


            outOfOfficeControl1.DeputyList = ooo.companyDeputies;
            useOutOfOffice.EditValue = ooo.Active;
            // Setting radioGroup1.EditValue raises radioGroup1_Properties_EditValueChanged when
            // the value changes. For "interval", that handler sets both dates to today. The stored
            // dates are assigned afterwards, so they win: for example, a stored start three days
            // ago first becomes today, then the stored date.
            if (ooo.Active)
            {
                if (ooo.Unlimited)
                {
                    radioGroup1.EditValue = "unlimied";
                    dateEdit1.EditValue = null;
                    dateEdit2.EditValue = null;
                }
                else
                {
                    radioGroup1.EditValue = "interval";
                    dateEdit1.EditValue = ooo.StartDate;
                    dateEdit2.EditValue = ooo.EndDate;
                }
            }
            else
            {
                radioGroup1.EditValue = "unlimied";
                dateEdit1.EditValue = null;
                dateEdit2.EditValue = null;
            }

            // Runs after DeputyList is assigned, so the nested control initializes with the loaded
            // deputies.
            outOfOfficeControl1.initialize();

            // Runs last, so an inactive setting disables the radio group, dates and deputy control
            // and clears both dates, overriding values set above.
            checkOOOToggle(useOutOfOffice.IsOn);
        }



        OutOfOfficeInfo oooSandKasse()
        {
            OutOfOfficeInfo ooo = new OutOfOfficeInfo();

            ooo.Active = true;
            ooo.Unlimited = false;
            ooo.StartDate = DateTime.Today.AddDays(-8);
            ooo.EndDate = DateTime.Today.AddDays(8);
            ooo.companyDeputies = new System.Collections.Generic.List<CompanyDeputyInfo>(); ;

            return ooo;
        }
        private void toggleSwitch1_Properties_Toggled(object sender, EventArgs e)
        {
            DevExpress.XtraEditors.ToggleSwitch ts = sender as DevExpress.XtraEditors.ToggleSwitch;
            // Reads the state from the sender, so a user toggle applies the same enabling rules
            // used at load time.
            checkOOOToggle(ts.IsOn);
        }

        /// <summary>
        /// Enables or disables all out-of-office inputs together. Turning them off also clears both
        /// dates.
        /// </summary>
        private void checkOOOToggle(bool enabled)
        {
            radioGroup1.Enabled = enabled;
            dateEdit1.Enabled = enabled;
            dateEdit2.Enabled = enabled;
            outOfOfficeControl1.Enabled = enabled;
            if (!enabled)
            {
                dateEdit1.EditValue = null;
                dateEdit2.EditValue = null;
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            CloseButtonClicked?.Invoke(sender, e);
        }

        /// <summary>
        /// Saves in a fixed order: user info first, then mileage when that row is visible, then
        /// out-of-office data, then the confirmation and close, and finally the language switch.
        /// </summary>
        private void btnSaveChanges_Click(object sender, EventArgs e)
        {
            CompanyUser user = Session.Users.CurrentUser;

            user.UserInfo.Name = txtFullName.Text;
            user.UserInfo.eMail = txtEmail.Text;
            user.UserInfo.Ad = txtAdLogin.Text;

            LanguageInfo lang = null;
            // With no selected row, LanguageKey keeps its old value and lang stays null, which
            // skips the language switch at the end.
            if (lookupLanguage.GetSelectedDataRow() != null)
            {
                lang = lookupLanguage.GetSelectedDataRow() as LanguageInfo;
                user.UserInfo.LanguageKey = lang.Id;
            }




            Session.ApiClient.SaveUser(user.UserInfo);

            if (layoutCarRegNo.Visibility == DevExpress.XtraLayout.Utils.LayoutVisibility.Always) Session.ApiClient.SetMileageSettings(new MileageSettingsInfo { DefaultRegNo = txtCarRegNo.Text });

            OutOfOfficeInfo ooo = new OutOfOfficeInfo();

            // Unboxes the toggle's EditValue to bool.
            ooo.Active = (bool)useOutOfOffice.EditValue;

            // Matches the same "unlimied" item value that initialize uses. Any other value,
            // including "interval", is saved as a time interval.
            if (radioGroup1.EditValue.ToString().ToLower() == "unlimied") ooo.Unlimited = true;
            else ooo.Unlimited = false;

            // Reads the DateTime property rather than EditValue, so dates are sent even when the
            // period is unlimited or inactive.
            ooo.StartDate = dateEdit1.DateTime;
            ooo.EndDate = dateEdit2.DateTime;
            ooo.companyDeputies = outOfOfficeControl1.DeputyList;

            Session.ApiClient.OutOfOfficeInfo_Save(ooo);



            // The confirmation and automatic close happen only under a CompanySelectionForm
            // header. Without one, the save finishes silently and the control stays open.
            var header = DialogControl.GetHeaderWindowControl(Parent, typeof(CompanySelectionForm));
            if (header != null)
            {
                var dialogForm = header as CompanySelectionForm;
                dialogForm.OpenDialog(Session.Translate.GetText("SETTINGS_SAVED"), Session.Translate.GetText("BATCHWEB_LBL_SETTINGS_SAVED"), null, null);
                btnClose_Click(btnClose, new EventArgs());
            }

            // Runs after the confirmation dialog, so that dialog uses the old language.
            // fireOnLanguagechanged notifies other listeners, and setCaptions then retranslates
            // this control.
            if (lang != null)
            {
                if (lang.Id != Session.Translate.Language)
                {

                    Session.Translate.Language = lang.Id;
                    Session.Translate.fireOnLanguagechanged();
                    setCaptions();
                }
            }
        }

        /// <summary>
        /// Checks in order that all three fields are filled, that new and confirm match, and that
        /// the API accepts the complexity, and only then calls ChangePassword. Each outcome shows
        /// one dialog, when a header form exists. For example, new "abc" with confirm "abd" shows
        /// PWD_IDENTICAL and makes no API call.
        /// </summary>
        private void btnSavePassword_Click(object sender, EventArgs e)
        {
          
            string currPass = txtCurrentPassword.Text;
            string newpass = txtNewPassword.Text;
            string confirmpass = txtConfirmPassword.Text;

            CompanySelectionForm frmDialog = null;

            var header = DialogControl.GetHeaderWindowControl(Parent, typeof(CompanySelectionForm));
            if (header != null)
            {
                frmDialog = header as CompanySelectionForm;
            }



            // A null or empty value in any of the three fields gives a warning, and nothing is
            // sent.
            if ((currPass != "" && currPass != null) && (newpass != "" && newpass != null) && confirmpass != "" && confirmpass != null)
            {

                if (newpass != confirmpass)
                {                
                    frmDialog?.OpenDialog(Session.Translate.GetText("ERROR"), Session.Translate.GetText("PWD_IDENTICAL"), null, null);
                }  
                else
                {
                    /// Password complexity
                    Syveza.BFOnline.Library.DTO.ValidationResult passwordValidation = Session.ApiClient.ValidatePasswordComplexity(newpass);

                    if (passwordValidation.IsValid)
                    {
                        CompanyUser user = Session.Users.CurrentUser;
                        bool result = Session.ApiClient.ChangePassword(currPass, newpass);


                        if (result)
                        {
                            frmDialog?.OpenDialog(Session.Translate.GetText("SUCCESS"), Session.Translate.GetText("BATCHWEB_LBL_CHANGEPWD_CHANGED"), null, null);
                        }
                        else
                        {
                            frmDialog?.OpenDialog(Session.Translate.GetText("ERROR"), Session.Translate.GetText("BATCHWEB_LBL_CHANGEPWD_NOT_CHANGED"), null, null);
                        }
                    }
                    else
                    {
                        // The dialog title is built from the validation messages, and the body is
                        // the weak-password text.
                        frmDialog?.OpenDialog(Session.Translate.GetPasswordValidationText(passwordValidation.ValidationMessages as System.Collections.Generic.List<string>), Session.Translate.GetText("PWD_WEAK"), null, null);
                    }
                }


            }
            else
            {
                frmDialog?.OpenDialog(Session.Translate.GetText("WARNING"), Session.Translate.GetText("BATCHWEB_LBL_NEW_PASSWORD_NOT_EMPTY"), null, null);
            }

        }

        /// <summary>
        /// Fires on changes made by code as well, including those in initialize. Values other than
        /// the two cases change nothing.
        /// </summary>
        private void radioGroup1_Properties_EditValueChanged(object sender, EventArgs e)

        {
            switch (radioGroup1.EditValue)
            {
                case "interval":
                    
                    lblStartTime.Enabled = true;
                    lblEndTime.Enabled = true;
                    dateEdit1.Enabled = true;
                    dateEdit2.Enabled = true;
                    // Both dates reset to today, so switching back to interval discards any
                    // earlier range.
                    dateEdit1.EditValue = DateTime.Today;
                    dateEdit2.EditValue = DateTime.Today;
                    break;
                case "unlimied":
                    lblStartTime.Enabled = false;
                    lblEndTime.Enabled = false;
                    dateEdit1.Enabled = false;
                    dateEdit2.Enabled = false;
                    dateEdit2.EditValue = null;
                    dateEdit1.EditValue = null;
                    break;
            }

        }

        private void dateEdit2_Enter(object sender, EventArgs e)
        {
            // Together with dateEdit1_Leave, keeps the end picker's minimum at the start date, or
            // at today when there is no start date. Because this also runs on entering the end
            // editor, a start date set by code still applies. For example, a start three days
            // ahead blocks earlier end days.
            if (dateEdit1.EditValue != null) dateEdit2.Properties.MinValue = Convert.ToDateTime(dateEdit1.EditValue);
            else dateEdit2.Properties.MinValue = DateTime.Today;
        }

        private void dateEdit1_Leave(object sender, EventArgs e)
        {
            // Updates the same minimum when the start editor loses focus.
            if (dateEdit1.EditValue != null) dateEdit2.Properties.MinValue = Convert.ToDateTime(dateEdit1.EditValue);
            else dateEdit2.Properties.MinValue = DateTime.Today;
        }

        private void btnEditPhoneNumber_Click(object sender, EventArgs e)
        {
            OpenValidatedPhoneDialog?.Invoke(sender, e);
        }

        /// <summary>
        /// Only updates the disabled text box. btnSaveChanges does not read txtPhoneNumber, so
        /// nothing here saves the number.
        /// </summary>
        public void SetNewValidatedPhoneNumber(string number)
        {
            txtPhoneNumber.Text = number;
        }

        private void hyperlinkLabelControl1_Click(object sender, EventArgs e)
        {
            // The link comes from invoice configuration under NEWSLETTER_LINK. Process.Start
            // passes it to the system's default handler.
            string url = Session.ApiClient.GetInvoiceConfigurationValueByKey("NEWSLETTER_LINK");
            System.Diagnostics.Process.Start(url);
        }
    }
}
