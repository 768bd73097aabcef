/*
 * Manages the users in a settings page: it lists them in an accordion, builds an expandable panel
 * for each, and turns panel actions into API calls or events for the host. The host sets the users
 * list and calls initialize(), which loads the admin companies once and rebuilds up to 50
 * collapsed user rows. The search box and the out-of-office toggle also call initialize() with a
 * filtered subset. Expanding a row asks for its content, which builds a UserAccordionContent for
 * that user and wires its add, remove, deactivate and out-of-office handlers. Removals ask the API
 * whether they are allowed, confirm in a dialog, and raise ReloadData on success.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraBars.Docking2010.Views.WindowsUI;
using DevExpress.XtraBars.Navigation;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout;
using SyveZa.BatchFlow4.Interface.DTO;
using SyveZa.BatchFlow4.Interface.Properties;
using Syveza.BFOnline.Library.DTO;
using static Syveza.SharedSession;
using System.Windows.Threading;
using System.Data;
using DevExpress.XtraEditors.Popup;
using static SyveZa.BatchFlow4.Interface.Controls.UsersFilter;
using DevExpress.XtraEditors.Controls;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public class UsersSettings : UserControl
    {
        /// <summary>
        /// Companies the session user administers, fetched by loadCompanies(); they are passed to
        /// every user panel and are the rows that getCompanies() builds.
        /// </summary>
        private List<CustomerInfo> _adminCompanies;
        /// <summary>
        /// Fields that are necessary for removal for company once its confirmed
        /// </summary>
        Guid ActionUserId = Guid.Empty;
        Guid ActionCompanyId = Guid.Empty;
        /// <summary>
        /// User chosen through a deactivate or out-of-office button; Dialog_AgreeDialog1 reads it
        /// later, after the confirmation dialog closes.
        /// </summary>
        User _selectedUser;
        public string companyName { get; set; }
        /// <summary>
        /// Full user list set by the host; initialize() falls back to it when given no subset, and
        /// lookups by element or button name search it.
        /// </summary>
        public List<User> users { get; set; }

        /// <summary>
        /// Raised when the filter's add-user button is clicked, passing the filter's sender and
        /// args through unchanged.
        /// </summary>
        public event EventHandler OpenAddUserPopup;

        /// <summary>
        /// Raised so the host can open its own popup to add the selected user to a company.
        /// </summary>
        public event EventHandler<AddUserToCompanyArgs> OpenAddUserToCompanyPopup;
        public event EventHandler<EditOutOfOfficeArgs> OpenEditOutOfOfficePopup;

        /// <summary>
        /// Raised instead of the confirmation dialog when PrepareRemoval reports that the user
        /// still has documents in flow or sits in a flow profile.
        /// </summary>
        public event EventHandler<CompanyActionEventArgs> RemoveUserFromCompany;

        /// <summary>
        /// Raised after a removal API call returns true, so the host can refetch users and call
        /// initialize() again.
        /// </summary>
        public event EventHandler ReloadData;
        /// <summary>
        /// Delays search handling until typing has paused for 400 ms, so the list is rebuilt once
        /// per pause and not once per keystroke.
        /// </summary>
        private DebounceDispatcher debounceTimer = new DebounceDispatcher();
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Builds the designer layout and then forwards the filter's add-user click through
        /// OpenAddUserPopup.
        /// </summary>
        public UsersSettings()
        {
            InitializeComponent();
            usersFilter1.AddUserButtonClicked += UsersFilter1_AddUserButtonClicked;
        }

        private void UsersFilter1_AddUserButtonClicked(object sender, EventArgs e)
        {
            OpenAddUserPopup?.Invoke(sender, e);
        }

        /// <summary>
        /// Replaces the cached admin company list with a fresh API result.
        /// </summary>
        public void loadCompanies()
        {
            _adminCompanies = Session.ApiClient.GetAdminCompanies();
        }

        /// <summary>
        /// Returns one row per admin company for the given user, with IsMemberOf true when the
        /// user's own company list holds the same Id; with admin companies A, B, C and user
        /// companies B, only B is marked. _adminCompanies must be loaded first. Any exception, from
        /// the API or elsewhere, yields an empty list instead.
        /// </summary>
        public List<CompanyUserSetting> getCompanies(User user)
        {
            try
            {
                List<CompanyUserSetting> result = new List<CompanyUserSetting>();
                var usercompanies = Session.ApiClient.GetUserCompanies(user.Id);

                foreach (var customer in _adminCompanies)
                {
                    CompanyUserSetting cust = new CompanyUserSetting();
                    cust.Id = customer.Id;
                    cust.CompanyName = customer.DisplayName;
                    cust.SerialNumber = customer.Serial;
                    var match = usercompanies.FirstOrDefault(c => c.Id == customer.Id);
                    if (match != null) cust.IsMemberOf = true; else cust.IsMemberOf = false;
                    result.Add(cust);
                }

                return result;
            }
            catch (Exception ex)
            {
                return new List<CompanyUserSetting>();
            }
        }

        /// <summary>
        /// Rebuilds the accordion from filteredUsers, or from the full users list when null.
        /// Companies are fetched only while the cache is null or empty, so an empty result is
        /// fetched again on the next call. The label shows the size of the subset before the 50-row
        /// cap.
        /// </summary>
        public void initialize(List<User> filteredUsers = null)
        {
            if (_adminCompanies == null || _adminCompanies.Count() <= 0)
            {
                loadCompanies();
            }
            if (filteredUsers == null) filteredUsers = users;
            usersAccordion.Elements.Clear();
            setLabels(filteredUsers.Count());
            List<AccordionControlElement> elements = new List<AccordionControlElement>() { };
            // Takes the first 50 users in list order and then sorts only those by name, so users
            // beyond position 50 never appear even if their names sort earlier.
            foreach (var user in filteredUsers.Take(50).OrderBy(x => x.Name).ToList())
            {
                AccordionControlElement accordionElement = new AccordionControlElement();
                accordionElement.Expanded = false;
                accordionElement.ImageOptions.SvgImage = Resources.user_grey;
                // The element name holds the user's Guid as a string; GetContentContainer and
                // CustomDrawElement parse it back to find the user, so it must stay a valid Guid.
                accordionElement.Name = user.Id.ToString();
                // Items start collapsed; their content is built only when usersAccordion asks for
                // it through GetContentContainer.
                accordionElement.Style = ElementStyle.Item;
                accordionElement.Text = user.Name + " (" + user.Login + ")";
                elements.Add(accordionElement);
            }
            usersAccordion.Elements.AddRange(elements.ToArray());
        }
        /// <summary>
        /// Fills the translated "{0} of {1}" style label: {0} is the found count capped at 50 and
        /// {1} is the full users count; for 120 found out of 300 it fills in 50 and 300.
        /// </summary>
        private void setLabels(int foundUsers)
        {
            lblUsers.Text = Session.Translate.GetText("USERS");
            lblShowingUsers.Text = Session.Translate.GetText("SHOWING_USERS").ToString()
                .Replace("{0}",foundUsers > 50 ? "50" : foundUsers.ToString())
                .Replace("{1}",users.Count().ToString());
        }

        /// <summary>
        /// Handles the remove-all button of a user panel; the button's Name carries the user's Id
        /// string, which is matched against users.
        /// </summary>
        private void UserAccordionContent_HandleDeactivateUser(object sender, EventArgs e)
        {
            var findbutton = sender as SimpleButton;
            _selectedUser = users.Find(x => x.Id.ToString() == findbutton.Name);
            if (findbutton == null || _selectedUser == null) return;
            
            // Asks the API, once per company, whether the user can be removed from every admin
            // company.
            List<PrepareRemovalCheck> list = Session.ApiClient.PrepareRemovalForAll(_selectedUser.Id);
            
            //Show company in which user is admin and where contacts && document are preset for trigger and which to delete            
            CompanySelectionForm senderControl = DialogControl.GetHeaderWindowControl<CompanySelectionForm>(this.Parent, typeof(CompanySelectionForm));
            // If any company reports documents in flow, only an information dialog is shown, and
            // the text lists every company returned by the check, not only the blocking ones.
            if (list.Where(x => x.hasDocumentsInFlow == true).Count() > 0)
            {
                var companyNames = new System.Text.StringBuilder(Session.Translate.GetText("USER_HAS_DOCUMENTS_IN_COMPANIES"));
                list.ForEach(x => companyNames.Append("\n- " + x.CompanyName));
                if (senderControl != null)
                {
                    DialogControl d = senderControl.OpenDialog(Session.Translate.GetText("CANNOT_REMOVE_COMPANIES_FROM_USER"), companyNames.ToString(), Session.Translate.GetText("OK"));                   
                }                
            }
            else if (senderControl != null)
            {
                // Otherwise a confirmation dialog opens; agreeing runs Dialog_AgreeDialog1, which
                // uses _selectedUser as set above.
                DialogControl d = senderControl.OpenDialog(Color.FromArgb(255, 162, 25, 91), Session.Translate.GetText("REMOVE_ALL_COMPANIES_FROM_USER"), Session.Translate.GetText("REMOVE_ALL_COMPANIES_FROM_USER_ARE_YOU_SURE"), Session.Translate.GetText("REMOVE_ALL"), Session.Translate.GetText("NO"));
                d.AgreeDialog += Dialog_AgreeDialog1;
            }
            
           
        }

        /// <summary>
        /// Finds the user from the button's Name, as the deactivate handler does, and passes that
        /// user to the host's out-of-office popup.
        /// </summary>
        private void UserAccordionContent_HandleOpenOutOfOffice(object sender, EventArgs e)
        {
            var findbutton = sender as SimpleButton;
            _selectedUser = users.Find(x => x.Id.ToString() == findbutton.Name);
            if (findbutton == null && _selectedUser == null) return;


            OpenEditOutOfOfficePopup?.Invoke(sender, new EditOutOfOfficeArgs { user = _selectedUser });
        }

        /// <summary>
        /// Removes _selectedUser from all admin companies; only when the API returns true is the
        /// selection cleared and ReloadData raised, so a failed call keeps the selection.
        /// </summary>
        private void Dialog_AgreeDialog1(object sender, EventArgs e)
        {
                    
            if (Session.ApiClient.RemoveUserFromAdminCompanies(_selectedUser.Id))
            {
                _selectedUser = null;
                ReloadData?.Invoke(this, e);
            }
        }

        /// <summary>
        /// Removes one user from one company. PrepareRemoval decides the path: blocked cases go to
        /// the host through RemoveUserFromCompany, and all others get a local confirmation dialog.
        /// </summary>
        private void UserAccordionContent_HandleRemoveCompany(object sender, CompanyActionEventArgs e)
        {
            PrepareRemovalCheck check = Session.ApiClient.PrepareRemoval(e.CompanyUserSetting.Id, e.SelectedUser.Id);
            if (check.hasDocumentsInFlow || check.userInFlowProfile)
            {
                // With no subscriber the blocked case is silently dropped.
                if (RemoveUserFromCompany == null) { return; } else
                    RemoveUserFromCompany(sender, e);
            } else
            { 
                // The dialog needs a CompanySelectionForm found from the parent; when none is
                // found no dialog opens and nothing is removed.
                var senderControl = DialogControl.GetHeaderWindowControl(this.Parent, typeof(CompanySelectionForm));
                if (senderControl != null)
                {
                    CompanySelectionForm CS = senderControl as CompanySelectionForm;
                    DialogControl d = CS.OpenDialog(Color.FromArgb(255, 162, 25, 91), Session.Translate.GetText("REMOVE_USER"), Session.Translate.GetText("REMOVE_USER_ARE_YOU_SURE"), Session.Translate.GetText("REMOVE"), Session.Translate.GetText("NO"));
                    // The pair is stored so Dialog_AgreeDialog can act on it after the user
                    // agrees; the dialog holds no reference to the event args.
                    ActionUserId = e.SelectedUser.Id;
                    ActionCompanyId = e.CompanyUserSetting.Id;
                    d.AgreeDialog += Dialog_AgreeDialog;
                }
            } 
        }

        /// <summary>
        /// Runs only when both stored Ids are set. On success it resets them to Guid.Empty and
        /// raises ReloadData; on failure they stay set, and a later agree uses them unless a newer
        /// removal overwrote them.
        /// </summary>
        private void Dialog_AgreeDialog(object sender, EventArgs e)
        {

            if (ActionUserId != Guid.Empty && ActionCompanyId != Guid.Empty)
            {
                if (Session.ApiClient.RemoveUserFromCompany(ActionUserId, ActionCompanyId))
                {
                    ActionUserId = Guid.Empty;
                    ActionCompanyId = Guid.Empty;
                    ReloadData?.Invoke(this, e);
                }
            }        
        }

        /// <summary>
        /// Forwards the selected user and company row to the host's add-to-company popup.
        /// </summary>
        private void UserAccordionContent_HandleAddCompany(object sender, CompanyActionEventArgs e)
        {
            OpenAddUserToCompanyPopup?.Invoke(sender, new AddUserToCompanyArgs { user = e.SelectedUser, CompanyUserSetting = e.CompanyUserSetting });
        }

        private void accordionControl1_ElementClick(object sender, ElementClickEventArgs e)
        {
            var tempElement = e.Element;
            if (!tempElement.Expanded)
            {
                var container = tempElement.ContentContainer;
            }
            else
            {

            }
        }

        /// <summary>
        /// Debounced search: an empty string restores the full list, and any other text keeps users
        /// whose name or e-mail contains it, ignoring case through ToLower on both sides. Runs at
        /// ApplicationIdle priority after 400 ms without a new change.
        /// </summary>
        private void usersFilter1_SearchFilterChanged_1(object sender, SearchEventArgs e)
        {
            debounceTimer.Debounce(400, prop =>
            {
                if (e.searchValue == "")
                {
                    initialize(null);
                }
                else
                {
                    var temp = users.Where(x => x.Name.ToLower().Contains(e.searchValue.ToLower()) || x.eMail.ToLower().Contains(e.searchValue.ToLower())).ToList();
                    initialize(temp);
                }
            }, null, DispatcherPriority.ApplicationIdle, null);
        }

        /// <summary>
        /// When the toggle is on, only users whose OutOfOfficeInfo is active are listed; turning it
        /// off restores the full list.
        /// </summary>
        private void usersFilter1_HandleOutOfOfficeFilter(object sender, FilterIsActiveArgs e)
        {
            if (e.active)
            {
                var temp = users.Where(x => x.OutOfOfficeInfo.Active).ToList();
                initialize(temp);
            }
            else { initialize(); }
        }

        /// <summary>
        /// Builds the expanded content for one element the first time it is opened. The Guid in the
        /// element name selects the user from users, and that user and the cached admin companies
        /// go into a new UserAccordionContent.
        /// </summary>
        private void usersAccordion_GetContentContainer(object sender, GetContentContainerEventArgs e)
        {
            var userId = new Guid(e.Element.Name);
            var temp = users.Where(x => x.Id == userId).FirstOrDefault();            
            var newContainer = new AccordionContentContainer();

            UserAccordionContent control = new UserAccordionContent();
            control.adminCompanies = _adminCompanies;
            control.user = temp;
            // Each panel's events are routed to this control's handlers, so all panels share the
            // dialog and API logic above.
            control.HandleAddCompany += UserAccordionContent_HandleAddCompany;
            control.HandleRemoveCompany += UserAccordionContent_HandleRemoveCompany;
            control.HandleDeactivateUser += UserAccordionContent_HandleDeactivateUser;
            control.HandleOpenOutOfOffice += UserAccordionContent_HandleOpenOutOfOffice;
            // Initialized before sizing, so the container's minimum size is taken from
            // accordionSize after initialize() has run.
            control.initialize();
            control.Dock = DockStyle.Fill;
            newContainer.Controls.Add(control);
            // The name is derived from the user's e-mail, so it is only as unique as the e-mail
            // values are.
            newContainer.Name = temp.eMail + "_Container";
            newContainer.TabIndex = 1;
            newContainer.MinimumSize = control.accordionSize;
            e.ContentContainer = newContainer;          
        }

        private void usersAccordion_GetContentContainer_depr(object sender, GetContentContainerEventArgs e)
        {
            var userId = new Guid(e.Element.Name);
            var temp = users.Where(x => x.Id == userId).FirstOrDefault();

            LayoutControl customLayout = new LayoutControl();
            AccordionContentContainer newContainer = new AccordionContentContainer();
            CompaniesAccordion companyaccordion = new CompaniesAccordion();
            LayoutControlItem accordion = new LayoutControlItem();
            LayoutControlGroup accordionItemsRoot = new LayoutControlGroup();
            LayoutControl accordionItemsControl = new LayoutControl();
            SimpleButton btnDeactivateUser = new SimpleButton();
            SimpleButton userPanelOutOfOffice = new SimpleButton();            
            EmptySpaceItem emptySpaceItem1 = new EmptySpaceItem();
            LayoutControlGroup btnControlRootGroup = new LayoutControlGroup();
            LayoutControlItem btnDeactivateUserControlItem = new LayoutControlItem();
            LayoutControlItem btnOpenOutOfOfficeControlItem = new LayoutControlItem();
            LayoutControlItem buttonContainerlayoutItem = new LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)customLayout).BeginInit();
            customLayout.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)accordion).BeginInit();
            ((System.ComponentModel.ISupportInitialize)accordionItemsRoot).BeginInit();
            ((System.ComponentModel.ISupportInitialize)accordionItemsControl).BeginInit();
            accordionItemsControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)emptySpaceItem1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)btnControlRootGroup).BeginInit();
            ((System.ComponentModel.ISupportInitialize)btnOpenOutOfOfficeControlItem).BeginInit();
            ((System.ComponentModel.ISupportInitialize)btnDeactivateUserControlItem).BeginInit();
            newContainer.SuspendLayout();
            userPanelOutOfOffice.SuspendLayout();
            btnDeactivateUser.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)buttonContainerlayoutItem).BeginInit();
            companyaccordion.SuspendLayout();
            companyaccordion.companies = getCompanies(temp);
            companyaccordion.Cursor = Cursors.Hand;
            companyaccordion.Location = new Point(2, 2);
            companyaccordion.Name = temp.eMail + "Accordion";
            companyaccordion.Dock = DockStyle.Fill;
            companyaccordion.Initialize();
            companyaccordion.AddCompanyClicked += UserAccordionContent_HandleAddCompany;
            companyaccordion.RemoveCompanyClicked += UserAccordionContent_HandleRemoveCompany;
            companyaccordion.user = temp;
            accordion.Control = companyaccordion;
            accordion.Name = temp.eMail + "controlItem";
            accordion.TextVisible = false;
            accordionItemsRoot.GroupBordersVisible = false;
            accordionItemsRoot.Items.AddRange(new BaseLayoutItem[] {
            accordion,
            buttonContainerlayoutItem});
            accordionItemsRoot.Name = temp.eMail + "Root";
            accordionItemsRoot.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            accordionItemsRoot.TextVisible = false;
            accordionItemsControl.Controls.Add(btnDeactivateUser);
            accordionItemsControl.Controls.Add(userPanelOutOfOffice);
            accordionItemsControl.Location = new Point(3, 125);
            accordionItemsControl.Name = temp.eMail +"_layoutButton";
            accordionItemsControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new Rectangle(1131, 497, 650, 400);
            accordionItemsControl.Root = btnControlRootGroup;
            accordionItemsControl.Size = new Size(823, 111);
            accordionItemsControl.AllowCustomization = false;
            accordionItemsControl.TabIndex = 5;
            accordionItemsControl.Text = "";
            btnDeactivateUser.Appearance.BackColor = Color.Blue;
            btnDeactivateUser.Appearance.Font = new Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            btnDeactivateUser.Appearance.ForeColor = Color.White;
            btnDeactivateUser.Appearance.Options.UseBackColor = true;
            btnDeactivateUser.Appearance.Options.UseFont = true;
            btnDeactivateUser.Appearance.Options.UseForeColor = true;
            btnDeactivateUser.AppearanceHovered.BackColor = Color.FromArgb(186, 28, 104);
            btnDeactivateUser.AppearanceHovered.Font = new Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            btnDeactivateUser.AppearanceHovered.ForeColor = Color.White;
            btnDeactivateUser.AppearanceHovered.Options.UseBackColor = true;
            btnDeactivateUser.AppearanceHovered.Options.UseFont = true;
            btnDeactivateUser.AppearanceHovered.Options.UseForeColor = true;
            btnDeactivateUser.Location = new Point(5, 41);
            btnDeactivateUser.Name = temp.Id.ToString();
            btnDeactivateUser.Size = new Size(168, 28);
            btnDeactivateUser.MaximumSize = new Size(246, 0);
            btnDeactivateUser.StyleController = accordionItemsControl;
            btnDeactivateUser.TabIndex = 4;
            btnDeactivateUser.Text = Session.Translate.GetText("REMOVE_ALL");
            btnDeactivateUser.LookAndFeel.SetStyle(LookAndFeelStyle.UltraFlat, false, false);
            userPanelOutOfOffice.Appearance.BackColor = Color.FromArgb(162, 25, 91);
            userPanelOutOfOffice.Appearance.Font = new Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            userPanelOutOfOffice.Appearance.ForeColor = Color.White;
            userPanelOutOfOffice.Appearance.Options.UseBackColor = true;
            userPanelOutOfOffice.Appearance.Options.UseFont = true;
            userPanelOutOfOffice.Appearance.Options.UseForeColor = true;
            userPanelOutOfOffice.AppearanceHovered.BackColor = Color.FromArgb(186, 28, 104);
            userPanelOutOfOffice.AppearanceHovered.Font = new Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            userPanelOutOfOffice.AppearanceHovered.ForeColor = Color.White;
            userPanelOutOfOffice.AppearanceHovered.Options.UseBackColor = true;
            userPanelOutOfOffice.AppearanceHovered.Options.UseFont = true;
            userPanelOutOfOffice.AppearanceHovered.Options.UseForeColor = true;
            userPanelOutOfOffice.Location = new Point(653, 41);
            userPanelOutOfOffice.Name = temp.Id.ToString();
            userPanelOutOfOffice.Size = new Size(168, 28);
            userPanelOutOfOffice.MaximumSize = new Size(246, 0);
            userPanelOutOfOffice.StyleController = accordionItemsControl;
            userPanelOutOfOffice.TabIndex = 4;
            userPanelOutOfOffice.Text = Session.Translate.GetText("REMOVE_ALL");
            userPanelOutOfOffice.LookAndFeel.SetStyle(LookAndFeelStyle.UltraFlat, false, false);
            userPanelOutOfOffice.Click += UserAccordionContent_HandleDeactivateUser;

            emptySpaceItem1.AllowHotTrack = false;
            emptySpaceItem1.Location = new Point(0, 0);
            emptySpaceItem1.Name = temp.eMail + "emptySpaceItem1";
            emptySpaceItem1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            emptySpaceItem1.Size = new Size(651, 500);
            emptySpaceItem1.TextSize = new Size(0, 0);
            btnControlRootGroup.EnableIndentsWithoutBorders = DefaultBoolean.True;
            btnControlRootGroup.GroupBordersVisible = false;
            btnControlRootGroup.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            emptySpaceItem1,
            btnOpenOutOfOfficeControlItem,
            btnDeactivateUserControlItem});
            btnControlRootGroup.Name = temp.eMail + "btnControlGroup";
            btnControlRootGroup.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2);
            btnControlRootGroup.Size = new Size(823, 111);
            btnControlRootGroup.TextVisible = false;
            buttonContainerlayoutItem.Control = accordionItemsControl;
            buttonContainerlayoutItem.Location = new Point(0, 122);
            buttonContainerlayoutItem.Name = temp.eMail + "_buttonContainerlayoutItem";
            buttonContainerlayoutItem.Padding = new DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3);
            buttonContainerlayoutItem.Size = new Size(829, 117);
            buttonContainerlayoutItem.TextSize = new Size(0, 0);
            buttonContainerlayoutItem.TextVisible = false;

            btnOpenOutOfOfficeControlItem.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Center;
            btnOpenOutOfOfficeControlItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center;
            btnOpenOutOfOfficeControlItem.Control = btnDeactivateUser;
            btnOpenOutOfOfficeControlItem.Location = new Point(651, 0);
            btnOpenOutOfOfficeControlItem.Name = temp.eMail + "_btnOpenOutOfOfficeControlItem";
            btnOpenOutOfOfficeControlItem.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            btnOpenOutOfOfficeControlItem.Size = new Size(168, 107);
            btnOpenOutOfOfficeControlItem.TextSize = new Size(0, 0);
            btnOpenOutOfOfficeControlItem.TextVisible = false;

            btnDeactivateUserControlItem.ContentHorzAlignment = DevExpress.Utils.HorzAlignment.Center;
            btnDeactivateUserControlItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center;
            btnDeactivateUserControlItem.Control = userPanelOutOfOffice;
            btnDeactivateUserControlItem.Location = new Point(483, 0);
            btnDeactivateUserControlItem.Name = temp.eMail + "_btnDeactivateUserControlItem";
            btnDeactivateUserControlItem.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            btnDeactivateUserControlItem.Size = new Size(168, 107);
            btnDeactivateUserControlItem.TextSize = new Size(0, 0);
            btnDeactivateUserControlItem.TextVisible = false;

            customLayout.Controls.Add(companyaccordion);
            customLayout.Controls.Add(accordionItemsControl);
            customLayout.Dock = DockStyle.Fill;
            customLayout.Location = new Point(0, 0);
            customLayout.Name = temp.eMail + "Layout";
            customLayout.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new Rectangle(2899, 250, 650, 400);
            customLayout.Root = accordionItemsRoot;
            customLayout.Size = new Size(839, 144);
            customLayout.TabIndex = 1;
            customLayout.AllowCustomization = false;
            customLayout.Text = "";
            newContainer.Controls.Add(customLayout);
            newContainer.Name = temp.eMail + "Container";
            newContainer.TabIndex = 1;
            newContainer.MinimumSize = companyaccordion.accordionSize;
            ((System.ComponentModel.ISupportInitialize)customLayout).EndInit();
            customLayout.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)accordion).EndInit();
            ((System.ComponentModel.ISupportInitialize)accordionItemsRoot).EndInit();
            ((System.ComponentModel.ISupportInitialize)accordionItemsControl).EndInit();
            accordionItemsControl.ResumeLayout(false);
            companyaccordion.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)emptySpaceItem1).EndInit();
            ((System.ComponentModel.ISupportInitialize)btnControlRootGroup).EndInit();
            ((System.ComponentModel.ISupportInitialize)btnDeactivateUserControlItem).EndInit();
            ((System.ComponentModel.ISupportInitialize)btnOpenOutOfOfficeControlItem).EndInit();
            ((System.ComponentModel.ISupportInitialize)buttonContainerlayoutItem).EndInit();
            btnDeactivateUser.ResumeLayout(false);
            newContainer.ResumeLayout(false);
            userPanelOutOfOffice.ResumeLayout(false);
            e.Element.ContentContainer = newContainer;
        }

        /// <summary>
        /// Reports that every element has content, so the accordion always calls
        /// GetContentContainer when one is expanded.
        /// </summary>
        private void usersAccordion_HasContentContainer(object sender, HasContentContainerEventArgs e)
        {
            e.HasContentContainer = true;
        }

        /// <summary>
        /// Takes over element painting: it draws the standard background, text and expand button,
        /// then, for users whose out-of-office is active, adds a bold badge in an outlined rounded
        /// rectangle.
        /// </summary>
        private void usersAccordion_CustomDrawElement(object sender, CustomDrawElementEventArgs e)
        {
            e.Handled = true;
            e.DrawHeaderBackground();
            e.DrawText();
            e.DrawExpandCollapseButton();
            // Finds the user again from the Guid in the element name; elements with no matching
            // user get no badge.
            var temp = users.Where(x => x.Id == new Guid(e.ObjectInfo.Element.Name)).FirstOrDefault();
            if (temp != null && temp.OutOfOfficeInfo.Active)
            {

                var outofofficeTxt = Session.Translate.GetText("BATCHWEB_LBL_OUTOFOFFICE").ToUpper();
                var txtSize = e.Cache.CalcTextSize(outofofficeTxt, new Font(SystemFonts.DefaultFont, FontStyle.Bold)).ToSize();
                // The border box is the text size plus 15 in each dimension and is shifted 7 (15 /
                // 2 in integer math) up and left of the text. For a 90x14 text and an expand
                // button at X 780, rectSize is 105x29, rectX is 780 - 105 - 55 = 620, the box
                // starts at 613, and the text starts at 620 on the button's Y.
                var padd = 15;
                Size rectSize = new Size(txtSize.Width + padd, txtSize.Height + padd);
                var posX = e.ObjectInfo.TextBounds.X + e.ObjectInfo.TextBounds.Width + 55;
                var rectX = e.ObjectInfo.ExpandCollapseButtonBounds.X - rectSize.Width - 55;
                e.Cache.DrawRoundedRectangle(new Pen(Color.FromArgb(212, 138, 0), 2), new Rectangle(new Point(rectX - padd / 2, e.ObjectInfo.ExpandCollapseButtonBounds.Y - padd / 2), rectSize), new DevExpress.Utils.Drawing.CornerRadius(3));
                e.Cache.DrawString(outofofficeTxt, new Font(SystemFonts.DefaultFont, FontStyle.Bold), e.Cache.GetSolidBrush(Color.FromArgb(212, 138, 0)), new Point(rectX, e.ObjectInfo.ExpandCollapseButtonBounds.Y), StringFormat.GenericDefault);
            }
        }

        #region InitializeComponent
        /// <summary>
        /// Disposes the designer container when disposing; the child controls are released by the
        /// base class.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout: two labels above the users accordion, with usersFilter1 as the
        /// accordion's always-visible filter. It also wires the accordion's content, drawing and
        /// click events and the filter's search and out-of-office events to the handlers above.
        /// </summary>
        private void InitializeComponent()
        {
            layoutControl1 = new LayoutControl();
            usersAccordion = new AccordionControl();
            usersFilter1 = new UsersFilter();
            Root = new LayoutControlGroup();
            lblUsers = new SimpleLabelItem();
            layoutAccordion = new LayoutControlItem();
            lblShowingUsers = new SimpleLabelItem();
            ((System.ComponentModel.ISupportInitialize)(layoutControl1)).BeginInit();
            layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(usersAccordion)).BeginInit();
            usersAccordion.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(lblUsers)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(layoutAccordion)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(lblShowingUsers)).BeginInit();
            SuspendLayout();
            // 
            // layoutControl1
            // 
            layoutControl1.AllowCustomization = false;
            layoutControl1.Controls.Add(usersAccordion);
            layoutControl1.Dock = DockStyle.Fill;
            layoutControl1.Location = new Point(0, 0);
            layoutControl1.Name = "layoutControl1";
            layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new Rectangle(1989, 523, 650, 400);
            layoutControl1.Root = Root;
            layoutControl1.Size = new Size(835, 500);
            layoutControl1.TabIndex = 0;
            layoutControl1.Text = "layoutControl1";
            // 
            // usersAccordion
            // 
            usersAccordion.Appearance.AccordionControl.BackColor = Color.White;
            usersAccordion.Appearance.AccordionControl.Options.UseBackColor = true;
            usersAccordion.Controls.Add(usersFilter1);
            usersAccordion.FilterControl = usersFilter1;
            usersAccordion.ItemHeight = 58;
            usersAccordion.Location = new Point(3, 48);
            usersAccordion.Name = "usersAccordion";
            usersAccordion.OptionsMinimizing.AllowMinimizeMode = DefaultBoolean.False;
            usersAccordion.ScrollBarMode = ScrollBarMode.Auto;
            usersAccordion.ShowFilterControl = ShowFilterControl.Always;
            usersAccordion.Size = new Size(829, 449);
            usersAccordion.StyleController = layoutControl1;
            usersAccordion.TabIndex = 4;
            usersAccordion.ElementClick += accordionControl1_ElementClick;
            usersAccordion.GetContentContainer += usersAccordion_GetContentContainer;
            usersAccordion.HasContentContainer += usersAccordion_HasContentContainer;
            usersAccordion.CustomDrawElement += usersAccordion_CustomDrawElement;
            // 
            // usersFilter1
            // 
            usersFilter1.Location = new Point(0, 0);
            usersFilter1.Margin = new Padding(0);
            usersFilter1.Name = "usersFilter1";
            usersFilter1.Size = new Size(829, 55);
            usersFilter1.TabIndex = 5;
            usersFilter1.SearchFilterChanged += usersFilter1_SearchFilterChanged_1;
            usersFilter1.HandleOutOfOfficeFilter += usersFilter1_HandleOutOfOfficeFilter;
            // 
            // Root
            // 
            Root.AllowHide = false;
            Root.EnableIndentsWithoutBorders = DefaultBoolean.True;
            Root.GroupBordersVisible = false;
            Root.Items.AddRange(new BaseLayoutItem[] { lblUsers, layoutAccordion, lblShowingUsers });
            Root.Name = "Root";
            Root.Padding = new DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1);
            Root.Size = new Size(835, 500);
            Root.TextVisible = false;
            // 
            // lblUsers
            // 
            lblUsers.AllowHotTrack = false;
            lblUsers.AppearanceItemCaption.Font = new Font("Segoe UI Semibold", 14.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            lblUsers.AppearanceItemCaption.ForeColor = Color.White;
            lblUsers.AppearanceItemCaption.Options.UseFont = true;
            lblUsers.AppearanceItemCaption.Options.UseForeColor = true;
            lblUsers.CustomizationFormText = "lblUsers";
            lblUsers.Location = new Point(0, 0);
            lblUsers.Name = "lblUsers";
            lblUsers.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10);
            lblUsers.Size = new Size(416, 45);
            lblUsers.Spacing = new DevExpress.XtraLayout.Utils.Padding(10, 0, 0, 0);
            lblUsers.Text = "Brugere";
            lblUsers.TextSize = new Size(67, 25);
            // 
            // layoutAccordion
            // 
            layoutAccordion.Control = usersAccordion;
            layoutAccordion.Location = new Point(0, 45);
            layoutAccordion.Name = "layoutAccordion";
            layoutAccordion.Size = new Size(833, 453);
            layoutAccordion.TextSize = new Size(0, 0);
            layoutAccordion.TextVisible = false;
            // 
            // lblShowingUsers
            // 
            lblShowingUsers.AllowHotTrack = false;
            lblShowingUsers.AppearanceItemCaption.Font = new Font("Segoe UI", 9.75F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            lblShowingUsers.AppearanceItemCaption.ForeColor = Color.White;
            lblShowingUsers.AppearanceItemCaption.Options.UseFont = true;
            lblShowingUsers.AppearanceItemCaption.Options.UseForeColor = true;
            lblShowingUsers.AppearanceItemCaption.Options.UseTextOptions = true;
            lblShowingUsers.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            lblShowingUsers.Location = new Point(416, 0);
            lblShowingUsers.Name = "lblShowingUsers";
            lblShowingUsers.Padding = new DevExpress.XtraLayout.Utils.Padding(10, 10, 10, 10);
            lblShowingUsers.Size = new Size(417, 45);
            lblShowingUsers.Text = " ";
            lblShowingUsers.TextSize = new Size(67, 17);
            // 
            // UsersSettings
            // 
            AutoScaleMode = AutoScaleMode.Inherit;
            AutoScroll = true;
            BackColor = Color.Silver;
            Controls.Add(layoutControl1);
            Margin = new Padding(0, 0, 0, 5);
            MinimumSize = new Size(560, 0);
            Name = "UsersSettings";
            Size = new Size(835, 500);
            ((System.ComponentModel.ISupportInitialize)(layoutControl1)).EndInit();
            layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(usersAccordion)).EndInit();
            usersAccordion.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lblUsers)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(layoutAccordion)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lblShowingUsers)).EndInit();
            ResumeLayout(false);
        }

        /// <summary>
        /// Designer-created controls; usersAccordion holds one element per listed user, and
        /// usersFilter1 supplies the search text and out-of-office toggle.
        /// </summary>
        private LayoutControl layoutControl1;
        private LayoutControlGroup Root;
        private SimpleLabelItem lblUsers;
        private AccordionControl usersAccordion;
        private LayoutControlItem layoutAccordion;
        private UsersFilter usersFilter1;
        private SimpleLabelItem lblShowingUsers;
        #endregion
    }
}
