/*
 * Shows one user's company memberships in an embedded CompaniesAccordion, with a mail-notification
 * toggle and two action buttons, inside a fixed DevExpress layout. A caller sets user and
 * adminCompanies and then calls initialize, which builds the company list, fills the accordion and
 * translates the texts. Accordion add/remove clicks and button clicks are only passed on through
 * the public handler fields, so the owning form does the actual work. The toggle is the one
 * control that calls the API itself.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using System.Collections.Generic;
using System.Linq;
using SyveZa.BatchFlow4.Interface.DTO;
using Syveza.BFOnline.Library.DTO;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraLayout;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// Contains companies accordion
    /// </summary>
    public class UserAccordionContent : DevExpress.XtraEditors.XtraUserControl
    {
        /// <summary>
        /// Ekster metodo rankeniu delisimo
        /// </summary>
        public EventHandler<CompanyActionEventArgs> HandleRemoveCompany;
        /// <summary>
        /// Ekster metodo rankeniu pridejimo
        /// </summary>
        public EventHandler<CompanyActionEventArgs> HandleAddCompany;
        
        /// <summary>
        /// Ekster metodo rankeniu deaktyvavimo
        /// </summary>
        public EventHandler HandleDeactivateUser;

        /// <summary>
        /// Ekster metodo rakeniu atidarymo user_out_of_office
        /// </summary>
        public EventHandler HandleOpenOutOfOffice;

        /// <summary>
        /// Designer-created parts: the toggle sits on top, the accordion in the middle, and the two
        /// buttons at the bottom right after an empty space item.
        /// </summary>
        private LayoutControl layoutControl1;
        private LayoutControlGroup Root;
        private SimpleButton btnOpenOutOfOffice;
        private SimpleButton btnDeactivateUser;
        private CompaniesAccordion companiesAccordion;
        private LayoutControlItem layoutAccordionControlItem;
        private LayoutControlItem layoutBtnDeactivateUserControlItem;
        private LayoutControlItem layoutOpenOutOfOfficeControlItem;
        private EmptySpaceItem emptySpaceItem;
        private ToggleSwitch tglEmails;
        private LayoutControlItem layoutControlItem1;

        /// <summary>
        /// accordiono dydis
        /// </summary>
        public Size accordionSize { get; set; }
        
        /// <summary>
        /// Vartotojas
        /// </summary>
        public User user { get; set; }

        /// <summary>
        /// Administratoriaus galimu pasirinkti bendroviu sarasas
        /// </summary>
        public List<CustomerInfo> adminCompanies { get; set; }

        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Konstruktorius
        /// </summary>
        public UserAccordionContent()
        {
            // Builds the controls with untranslated texts and no data, so initialize must still be
            // called before the control is usable.
            InitializeComponent();
            
        }

        /// <summary>
        /// Inicijuojamas panelis
        /// </summary>
        public void initialize()
        {
            // Pasirenkame bendroves
            companiesAccordion.companies = getCompanies(user);
            // The accordion's companies and user must be assigned before its Initialize call reads
            // them.
            companiesAccordion.user = user;
            companiesAccordion.Initialize();

            companiesAccordion.AddCompanyClicked += CompaniesAccordion_AddCompanyClicked;
            companiesAccordion.RemoveCompanyClicked += CompaniesAccordion_RemoveCompanyClicked;

            // Clears the style controller that InitializeComponent gave the button, leaving it
            // flat and governed by its own Appearance settings.
            btnDeactivateUser.LookAndFeel.SetStyle(LookAndFeelStyle.UltraFlat, false, false);
            btnDeactivateUser.StyleController = null;
            btnDeactivateUser.ShowFocusRectangle = DefaultBoolean.False;
            btnDeactivateUser.Text = Syveza.SharedSession.Session.Translate.GetText("REMOVE_ALL");

            btnOpenOutOfOffice.LookAndFeel.SetStyle(LookAndFeelStyle.UltraFlat, false, false);
            btnOpenOutOfOffice.StyleController = null;
            btnOpenOutOfOffice.ShowFocusRectangle = DefaultBoolean.False;
            btnOpenOutOfOffice.Text = Syveza.SharedSession.Session.Translate.GetText("BATCHWEB_LBL_OUTOFOFFICE");

            // Both buttons carry the user Id as their Name, so a receiver of the forwarded click
            // can read the user from sender.
            btnDeactivateUser.Name = this.user.Id.ToString();
            btnOpenOutOfOffice.Name= this.user.Id.ToString();

            tglEmails.IsOn = this.user.MailNotifications;
            // All three states use the same key, so the label stays the same whether the toggle is
            // on or off.
            tglEmails.Properties.OnText = Syveza.SharedSession.Session.Translate.GetText("SEND_EMAIL_NOTIFICATIONS");
            tglEmails.Properties.OffText = Syveza.SharedSession.Session.Translate.GetText("SEND_EMAIL_NOTIFICATIONS");
            tglEmails.Properties.NullText = Syveza.SharedSession.Session.Translate.GetText("SEND_EMAIL_NOTIFICATIONS");
            

            // Copied after the accordion's Initialize so callers get the size computed there.
            accordionSize = companiesAccordion.accordionSize;
        }
        
        /// <summary>
        /// Payleidziamas evento remove peradresavimas
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void CompaniesAccordion_RemoveCompanyClicked(object sender, CompanyActionEventArgs e)
        {
            // Passes the accordion's sender and arguments through unchanged.
            HandleRemoveCompany?.Invoke(sender, e);
        }

        /// <summary>
        /// Payleidziamas evento Add peradresavimas
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void CompaniesAccordion_AddCompanyClicked(object sender, CompanyActionEventArgs e)
        {
            HandleAddCompany?.Invoke(sender, e);
        }
       
        /// <summary>
        /// Payleidziamas evento deaktyvavimo peradresavimas
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnDeactivateUser_Click(object sender, EventArgs e)
        {
            // The sender here is the button, whose Name holds the user Id.
            HandleDeactivateUser?.Invoke(sender, e);
        }

        /// <summary>
        /// Payleidziamas atidarymo out of office forma
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnOpenOutOfOffice_Click(object sender, EventArgs e)
        {
            HandleOpenOutOfOffice?.Invoke(sender, e);
        }

        /// <summary>
        /// Funckija pasirenka visas bendroves kurias pilnas administratorius gali administruoti
        /// ir pazymi ar vartotojas yra tos bendoroves narys.
        /// </summary>
        /// <returns></returns>
        internal List<CompanyUserSetting> getCompanies(User user)
        {
            try
            {
                List<CompanyUserSetting> csm = new List<CompanyUserSetting>();
                List<CustomerInfo> customers = Syveza.SharedSession.Session.ApiClient.GetUserCompanies(user.Id);

                // Gives one entry per admin company, in adminCompanies order. For example, admin
                // companies 1, 2, 3 and user companies 2, 5 give 1 (not member), 2 (member), 3
                // (not member). Company 5 is left out.
                foreach (CustomerInfo customer in adminCompanies)
                {
                    CompanyUserSetting cs = new CompanyUserSetting();
                    cs.Id = customer.Id;
                    cs.CompanyName = customer.DisplayName;
                    cs.SerialNumber = customer.Serial;

                    // Only existence is checked, so duplicate ids in the user's list make no
                    // difference.
                    CustomerInfo info = customers.Where(c => c.Id == customer.Id).FirstOrDefault();
                    if (info != null) cs.IsMemberOf = true;
                        else cs.IsMemberOf = false;

                    csm.Add(cs);
                }

                return csm;
            }
            catch (System.Exception)
            {
                // Any exception, including a null adminCompanies, yields an empty list, so the
                // accordion shows no companies.
                return new List<CompanyUserSetting>();
            }
        }

        private void tglEmails_Toggled(object sender, EventArgs e)
        {
            // Saves the new state as soon as the toggle changes.
            bool updated = Syveza.SharedSession.Session.ApiClient.SaveMailNotifications(this.user.Id, tglEmails.IsOn);
            if (!updated)
            {
                // On failure the toggle keeps its new position. The error is shown only if a
                // CompanySelectionForm is found from Parent; otherwise nothing is reported.
                var control = DialogControl.GetHeaderWindowControl(this.Parent, typeof(CompanySelectionForm));
                if (control != null)
                {
                    CompanySelectionForm dlg = control as CompanySelectionForm;
                    dlg.OpenDialog(Syveza.SharedSession.Session.Translate.GetText("ERROR"), Syveza.SharedSession.Session.Translate.GetText("SOMETHING_WENT_WRONG"), null, null);
                }
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Root is 759 by 145: the toggle row runs from y 0 to 42, the accordion from 42 to 113
        /// with 10 spacing below it, and the bottom row is 28 high, split as empty space from 0 to
        /// 365, out-of-office from 365 to 559 and deactivate from 559 to 755.
        /// </summary>
        private void InitializeComponent()
        {
            this.layoutControl1 = new LayoutControl();
            this.tglEmails = new ToggleSwitch();
            this.btnOpenOutOfOffice = new SimpleButton();
            this.btnDeactivateUser = new SimpleButton();
            this.Root = new LayoutControlGroup();
            this.layoutBtnDeactivateUserControlItem = new LayoutControlItem();
            this.layoutOpenOutOfOfficeControlItem = new LayoutControlItem();
            this.emptySpaceItem = new EmptySpaceItem();
            this.layoutControlItem1 = new LayoutControlItem();
            this.companiesAccordion = new CompaniesAccordion();
            this.layoutAccordionControlItem = new LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.tglEmails.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutBtnDeactivateUserControlItem)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutOpenOutOfOfficeControlItem)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAccordionControlItem)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.AllowCustomization = false;
            this.layoutControl1.Controls.Add(this.tglEmails);
            this.layoutControl1.Controls.Add(this.btnOpenOutOfOffice);
            this.layoutControl1.Controls.Add(this.btnDeactivateUser);
            this.layoutControl1.Controls.Add(this.companiesAccordion);
            this.layoutControl1.Dock = DockStyle.Fill;
            this.layoutControl1.Location = new Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new Rectangle(820, 299, 650, 400);
            this.layoutControl1.Root = this.Root;
            this.layoutControl1.Size = new Size(759, 145);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // tglEmails
            // 
            this.tglEmails.Location = new Point(12, 12);
            this.tglEmails.Name = "tglEmails";
            this.tglEmails.Properties.Appearance.Font = new Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.tglEmails.Properties.Appearance.Options.UseFont = true;
            this.tglEmails.Properties.NullText = "SEND_EMAIL_NOTIFICATIONS";
            this.tglEmails.Properties.OffText = "SEND_EMAIL_NOTIFICATIONS";
            this.tglEmails.Properties.OnText = "SEND_EMAIL_NOTIFICATIONS";
            this.tglEmails.Size = new Size(735, 22);
            this.tglEmails.StyleController = this.layoutControl1;
            this.tglEmails.TabIndex = 7;
            this.tglEmails.Toggled += new EventHandler(this.tglEmails_Toggled);
            // 
            // btnOpenOutOfOffice
            // 
            this.btnOpenOutOfOffice.Appearance.BackColor = Color.FromArgb(212, 138, 0);
            this.btnOpenOutOfOffice.Appearance.Font = new Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.btnOpenOutOfOffice.Appearance.ForeColor = Color.White;
            this.btnOpenOutOfOffice.Appearance.Options.UseBackColor = true;
            this.btnOpenOutOfOffice.Appearance.Options.UseFont = true;
            this.btnOpenOutOfOffice.Appearance.Options.UseForeColor = true;
            this.btnOpenOutOfOffice.AppearanceHovered.BackColor = Color.FromArgb(189, 138, 68);
            this.btnOpenOutOfOffice.AppearanceHovered.ForeColor = Color.White;
            this.btnOpenOutOfOffice.AppearanceHovered.Options.UseBackColor = true;
            this.btnOpenOutOfOffice.AppearanceHovered.Options.UseForeColor = true;
            this.btnOpenOutOfOffice.Location = new Point(367, 115);
            this.btnOpenOutOfOffice.Name = "btnOpenOutOfOffice";
            this.btnOpenOutOfOffice.Size = new Size(189, 28);
            this.btnOpenOutOfOffice.StyleController = this.layoutControl1;
            this.btnOpenOutOfOffice.TabIndex = 6;
            this.btnOpenOutOfOffice.Text = "simpleButton2";
            this.btnOpenOutOfOffice.Click += new EventHandler(this.btnOpenOutOfOffice_Click);
            // 
            // btnDeactivateUser
            // 
            this.btnDeactivateUser.Appearance.BackColor = Color.FromArgb(162, 25, 91);
            this.btnDeactivateUser.Appearance.Font = new Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.btnDeactivateUser.Appearance.ForeColor = Color.White;
            this.btnDeactivateUser.Appearance.Options.UseBackColor = true;
            this.btnDeactivateUser.Appearance.Options.UseFont = true;
            this.btnDeactivateUser.Appearance.Options.UseForeColor = true;
            this.btnDeactivateUser.AppearanceHovered.BackColor = Color.FromArgb(186, 28, 104);
            this.btnDeactivateUser.AppearanceHovered.ForeColor = Color.White;
            this.btnDeactivateUser.AppearanceHovered.Options.UseBackColor = true;
            this.btnDeactivateUser.AppearanceHovered.Options.UseForeColor = true;
            this.btnDeactivateUser.Location = new Point(566, 115);
            this.btnDeactivateUser.Name = "btnDeactivateUser";
            this.btnDeactivateUser.Size = new Size(191, 28);
            this.btnDeactivateUser.StyleController = this.layoutControl1;
            this.btnDeactivateUser.TabIndex = 5;
            this.btnDeactivateUser.Text = "simpleButton1";
            this.btnDeactivateUser.Click += new EventHandler(this.btnDeactivateUser_Click);
            // 
            // Root
            // 
            this.Root.EnableIndentsWithoutBorders = DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new BaseLayoutItem[] {
            this.layoutAccordionControlItem,
            this.layoutBtnDeactivateUserControlItem,
            this.layoutOpenOutOfOfficeControlItem,
            this.emptySpaceItem,
            this.layoutControlItem1});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2);
            this.Root.Size = new Size(759, 145);
            this.Root.TextVisible = false;
            // 
            // layoutBtnDeactivateUserControlItem
            // 
            this.layoutBtnDeactivateUserControlItem.Control = this.btnDeactivateUser;
            this.layoutBtnDeactivateUserControlItem.Location = new Point(559, 113);
            this.layoutBtnDeactivateUserControlItem.MaxSize = new Size(246, 107);
            this.layoutBtnDeactivateUserControlItem.MinSize = new Size(78, 28);
            this.layoutBtnDeactivateUserControlItem.Name = "layoutBtnDeactivateUserControlItem";
            this.layoutBtnDeactivateUserControlItem.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutBtnDeactivateUserControlItem.Size = new Size(196, 28);
            this.layoutBtnDeactivateUserControlItem.SizeConstraintsType = SizeConstraintsType.Custom;
            this.layoutBtnDeactivateUserControlItem.Spacing = new DevExpress.XtraLayout.Utils.Padding(5, 0, 0, 0);
            this.layoutBtnDeactivateUserControlItem.TextSize = new Size(0, 0);
            this.layoutBtnDeactivateUserControlItem.TextVisible = false;
            // 
            // layoutOpenOutOfOfficeControlItem
            // 
            this.layoutOpenOutOfOfficeControlItem.Control = this.btnOpenOutOfOffice;
            this.layoutOpenOutOfOfficeControlItem.Location = new Point(365, 113);
            this.layoutOpenOutOfOfficeControlItem.MaxSize = new Size(246, 107);
            this.layoutOpenOutOfOfficeControlItem.MinSize = new Size(74, 28);
            this.layoutOpenOutOfOfficeControlItem.Name = "layoutOpenOutOfOfficeControlItem";
            this.layoutOpenOutOfOfficeControlItem.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutOpenOutOfOfficeControlItem.Size = new Size(194, 28);
            this.layoutOpenOutOfOfficeControlItem.SizeConstraintsType = SizeConstraintsType.Custom;
            this.layoutOpenOutOfOfficeControlItem.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 5, 0, 0);
            this.layoutOpenOutOfOfficeControlItem.TextSize = new Size(0, 0);
            this.layoutOpenOutOfOfficeControlItem.TextVisible = false;
            // 
            // emptySpaceItem
            // 
            this.emptySpaceItem.AllowHotTrack = false;
            this.emptySpaceItem.Location = new Point(0, 113);
            this.emptySpaceItem.Name = "emptySpaceItem";
            this.emptySpaceItem.Size = new Size(365, 28);
            this.emptySpaceItem.TextSize = new Size(0, 0);
            // 
            // layoutControlItem1
            // 
            this.layoutControlItem1.Control = this.tglEmails;
            this.layoutControlItem1.Location = new Point(0, 0);
            this.layoutControlItem1.Name = "layoutControlItem1";
            this.layoutControlItem1.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10);
            this.layoutControlItem1.Size = new Size(755, 42);
            this.layoutControlItem1.TextSize = new Size(0, 0);
            this.layoutControlItem1.TextVisible = false;
            // 
            // companiesAccordion
            // 
            this.companiesAccordion.accordionSize = new Size(0, 0);
            this.companiesAccordion.companies = null;
            this.companiesAccordion.Location = new Point(2, 44);
            this.companiesAccordion.Name = "companiesAccordion";
            this.companiesAccordion.Size = new Size(755, 61);
            this.companiesAccordion.TabIndex = 4;
            this.companiesAccordion.user = null;
            // 
            // layoutAccordionControlItem
            // 
            this.layoutAccordionControlItem.Control = this.companiesAccordion;
            this.layoutAccordionControlItem.Location = new Point(0, 42);
            this.layoutAccordionControlItem.Name = "layoutAccordionControlItem";
            this.layoutAccordionControlItem.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutAccordionControlItem.Size = new Size(755, 71);
            this.layoutAccordionControlItem.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 10);
            this.layoutAccordionControlItem.TextSize = new Size(0, 0);
            this.layoutAccordionControlItem.TextVisible = false;
            // 
            // UserAccordionContent
            // 
            this.Appearance.BackColor = Color.Transparent;
            this.Appearance.Options.UseBackColor = true;
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.layoutControl1);
            this.Name = "UserAccordionContent";
            this.Size = new Size(759, 145);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.tglEmails.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutBtnDeactivateUserControlItem)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutOpenOutOfOfficeControlItem)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutAccordionControlItem)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
