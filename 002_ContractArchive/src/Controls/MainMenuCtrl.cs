/*
 * Main menu bar for the contract archive window: the designer half builds an Infragistics toolbar
 * with File, Creditors and Admin menus, and this half connects it to the shared Session. After
 * construction the host must call Initialize, which subscribes to cache-clear and language-change
 * events, shows the global user control only when a current user exists, and applies translated
 * captions. Clicks are dispatched by tool key: some raise NewContract or RefreshContractList for
 * the host, others open modal dialogs, log out or exit the application.
 */
using System;
using System.Windows.Forms;
using static Syveza.SharedSession;
using BFOnline.Creditor;
using Syveza.BFOnline.Library.DTO;
using Syveza.BFOnline.Controls;
using Infragistics.Win.UltraWinToolbars;


namespace ContractArchive.Controls
{
    public partial class MainMenuCtrl : UserControl
    {
        public MainMenuCtrl()
        {
            // Only builds the designer controls; no Session events are hooked until Initialize
            // runs.
            this.InitializeComponent();

        }

        public void Initialize()
        {
            // Each call adds one subscription per event, and the cache-clear handler below removes
            // one of each.
            Session.Invoices.onClearAllCache += new Syveza.Invoices.onClearAllCacheEventHandler(Invoices_onClearAllCache);
            Session.Translate.onLanguageChanged += new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);
           
            if (Session.GlobalUsers.Current == null) ctGlobalUser.Visible = false;
            else
            {
                ctGlobalUser.Initialize();
                ctGlobalUser.Visible = true;
            }
            // Called directly so the captions are translated at startup rather than only on a
            // later language change.
            Translate_onLanguageChanged();

        }


        void Invoices_onClearAllCache()
        {
            // Removing with a new delegate works because delegates compare equal by target and
            // method; afterwards captions stop following language changes until Initialize is
            // called again.
            Session.Invoices.onClearAllCache -= new Syveza.Invoices.onClearAllCacheEventHandler(Invoices_onClearAllCache);
            Session.Translate.onLanguageChanged -= new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);
        }
        #region PROPERTIES

        public event EventHandler<EventArgs> NewContract;
        public event RefreshContractListEventHandler RefreshContractList;
        #endregion

        private void OnRefreshContractList()
        {
            // With no subscriber the refresh request is simply dropped.
            if (RefreshContractList != null)
                RefreshContractList();
        }
        private void Translate_onLanguageChanged()
        {
            // Captions go through SharedProps, so every instance of a key changes together, such
            // as "Login" in the File menu and the manager's own "Login" tool. Refresh, Reports and
            // Jobs are not listed here and keep their designer captions.
            this.ultraToolbarsManager1.Tools["file"].SharedProps.Caption = Session.Translate.GetText("FILES"); ;
            this.ultraToolbarsManager1.Tools["New"].SharedProps.Caption = Session.Translate.GetText("NEW"); ;
            this.ultraToolbarsManager1.Tools["Language"].SharedProps.Caption = Session.Translate.GetText("LANGUAGE"); ;
            this.ultraToolbarsManager1.Tools["Translate"].SharedProps.Caption = Session.Translate.GetText("TRANSLATE"); ;
            this.ultraToolbarsManager1.Tools["Close"].SharedProps.Caption = Session.Translate.GetText("QUIT_APP"); ;
            this.ultraToolbarsManager1.Tools["ChangePassword"].SharedProps.Caption = Session.Translate.GetText("CHANGE_PWD"); ;
            this.ultraToolbarsManager1.Tools["Admin"].SharedProps.Caption = Session.Translate.GetText("ADMINISTRATION"); ;
            this.ultraToolbarsManager1.Tools["Users"].SharedProps.Caption = Session.Translate.GetText("USERS"); ;
            this.ultraToolbarsManager1.Tools["Security"].SharedProps.Caption = Session.Translate.GetText("SECURITY"); ;
            this.ultraToolbarsManager1.Tools["Creditors"].SharedProps.Caption = Session.Translate.GetText("CREDITORS"); ;
            this.ultraToolbarsManager1.Tools["AddCreditor"].SharedProps.Caption = Session.Translate.GetText("ADD"); ;
            this.ultraToolbarsManager1.Tools["SearchCreditor"].SharedProps.Caption = Session.Translate.GetText("SEARCH"); ;
            // The "Login" tool is captioned as a database change, and clicking it logs out of the
            // session.
            this.ultraToolbarsManager1.Tools["Login"].SharedProps.Caption = Session.Translate.GetText("CHANGE_DB");

           
        }

        private void ultraToolbarsManager1_ToolClick(object sender, ToolClickEventArgs e)
        {
            EventHandler<EventArgs> handler;

            // Keys of popup menus such as "file", "Admin", "Security" and "Creditors" only break,
            // because clicking a popup just opens its submenu.
            switch (e.Tool.Key)
            {
                case "file": break;

                case "New":
                    // The event is copied to a local first, so a subscriber removed between the
                    // null check and the call cannot cause a null call.
                    handler = this.NewContract;
                    if (handler != null)
                    {
                        handler(this, new System.EventArgs());
                    }
                    break;

                case "Language":
                    frmSelectLanguage frm = new frmSelectLanguage();
                    frm.ShowDialog(this);
                    break;

                case "ChangePassword":
                    using (frmChangePassword frmPwd = new frmChangePassword(false))
                    {
                        // The using block disposes the password dialog once it closes.
                        frmPwd.ShowDialog();
                    }
                    break;

                case "Login":
                    Session.Invoices.Logout();
                    break;
                
                case "Close":
                    // Application.Exit closes every open form, not only the form hosting this
                    // menu.
                    Application.Exit();
                    break;

                #region ADMIN

                case "Admin": break;
                case "Security": break;
                case "Users":
                    Syveza.BFOnline.Controls.frmUsers frmUsers = new frmUsers();
                    frmUsers.ShowDialog(this);
                    break;

                case "Translate":
                    Syveza.BFOnline.Controls.frmTranslateAllLanguages frmTranslator = new frmTranslateAllLanguages();
                    frmTranslator.Initialize();
                    frmTranslator.ShowDialog(this);
                    break;
                #endregion

                #region CREDITORS
                case "Creditors":
                    break;

                case "SearchCreditor":
                    // Without read permission on "CREDITORS" the click returns silently, with no
                    // message to the user.
                    if (!Session.AccessControl.Permissions.GetPermission("CREDITORS").Read) return;

                    CreditorsForm creditorsForm = new CreditorsForm();
                    creditorsForm.Initialize(false, "");
                    creditorsForm.ShowDialog(this);
                    break;

                case "AddCreditor":
                    if (!Session.AccessControl.Permissions.GetPermission("CREDITORS").Write) return;
                    // A fresh CreditorInfo is passed so the form opens on an empty record; adding
                    // needs write permission.
                    CreditorInfo creditor = new CreditorInfo();
                    
                    CreditorForm creditorForm = new CreditorForm();
                    creditorForm.Initialize(creditor);
                    creditorForm.ShowDialog(this);
                    break;
                #endregion
                #region REPORTS
                case "Reports":
                    frmReportsList rList  = new frmReportsList();
                    rList.Initialize();
                    rList.ShowDialog(this);
                    break;
                case "Jobs":
                    frmJobs jList = new frmJobs();
                    jList.Initialize();
                    jList.ShowDialog(this);
                    break;
                #endregion

                // Contract list reloading is left to the host, which receives it through
                // RefreshContractList.
                case "Refresh": OnRefreshContractList();
                    break;                
            }

           
        }

        private void ultraToolbarsManager1_BeforeToolbarListDropdown(object Sender, BeforeToolbarListDropdownEventArgs Argument)
        {
            try
            {
                // Cancelling hides the dropdown list of toolbars, so users cannot show or hide
                // toolbars; the menu layout is also locked in the designer.
                Argument.Cancel = true;
            }
            catch (Exception ex)
            {
                // Failures are reported with the method name as a prefix instead of being thrown
                // into the toolbar's event loop.
                Session.Exceptions.Report("MainMenuCtrl.ultraToolbarsManager1_BeforeToolbarListDropdown: " + ex.Message, ex);
            }
        }

        private void MainMenuCtrl_Fill_Panel_PaintClient(object sender, PaintEventArgs e)
        {
            
        }
      
    }
}
