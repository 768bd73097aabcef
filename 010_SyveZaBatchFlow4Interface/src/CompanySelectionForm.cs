/*
 * Runs the signed-in user's start window. It lists the companies the API returns, grouped by name,
 * and lets the user open one, manage users, view a dashboard, edit the profile and read published
 * messages. Opening a company validates a company login, points the shared session at that
 * database, reconnects the SignalR hub with the company serial and fills the form with an invoice
 * or contract archive master control. The session's logout event undoes this through CleanUp.
 * Every overlay goes through showBackgroundBlur and removeBackgroundBlur, which share one counter,
 * so each opened overlay needs exactly one matching removal.
 */
using Syveza.BFOnline.Library.DTO;
using Syveza.BFOnline.Library.DTO.Message;
using Syveza.Entities;
using SyveZa.BatchFlow4.Interface.Controls;
using SyveZa.BatchFlow4.Interface.Controls.Dashboard;
using SyveZa.BatchFlow4.Interface.Controls.Messages;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using DevExpress.XtraBars.Alerter;
using SyveZa.BatchFlow4.Interface.DTO;
using Syveza.BFOnline.Library;
using Microsoft.AspNet.SignalR.Client;
using SyveZa.BatchFlow4.Interface.Properties;
using MessageBox = SyveZa.BatchFlow4.Interface.Controls.Messages.MessageBox;
using User = Syveza.BFOnline.Library.DTO.User;
using TreeMenuItem = Syveza.BFOnline.Library.DTO.TreeMenuItem;

namespace SyveZa.BatchFlow4.Interface
{
    public class CompanySelectionForm : DevExpress.XtraEditors.XtraForm
    {
        #region Variables

        /// <summary>
        /// Per-company folder count actions, fetched in the constructor and again by
        /// refreshCompanyCounts. loadCompanyPage copies the matching entries onto each company, and
        /// addCompaniesControl hands the whole list to every container.
        /// </summary>
        private List<UserFolderCountAction> _folderCountActions;
        /// <summary>
        /// Every CompaniesContainer built by addCompaniesControl is appended here. The quick-access
        /// toggle, the company login and CleanUp walk this list.
        /// </summary>
        private List<CompaniesContainer> companiesContainers = new List<CompaniesContainer>();

        /// <summary>
        /// Companies grouped by Name, rebuilt by each loadCompanyPage. Only the first
        /// _loadedOrganizations of them get controls; loadMoreOrganizations adds the rest while the
        /// user scrolls.
        /// </summary>
        private List<Organization> organizations = new List<Organization>();
        /// <summary>
        /// Last user list fetched for the profile page or the user settings page.
        /// </summary>
        private List<User> users = new List<User>();
        /// <summary>
        /// Cache of the company list. loadCompanyPage calls GetCompanies only when this is empty,
        /// so the impersonation toggle sets a new empty list to force a fetch under the other
        /// token.
        /// </summary>
        private List<CustomerInfo> _companies = new List<CustomerInfo>();
        private List<CustomerInfo> _impersonatedCompanies = new List<CustomerInfo>();
        public event EventHandler LogoutEvent;

        /// <summary>
        /// Number entered in the phone dialog, kept until its code is checked. Resend and
        /// UpdateValidatedPhoneNumber both use it, and a successful update resets it to empty.
        /// </summary>
        private string _validatedPhoneNumber;

        private TwoFactorInputControl twoFactorControl;
        private ProfileSettings _profileSettings;

        /// <summary>
        /// Holds "CompanyPage", "DashboardPage" or "UsersSettingsPage", set by the page loaders.
        /// The profile page leaves it unchanged, so closing the profile returns to the page before
        /// it. The scroll handlers add organizations only while it is "CompanyPage".
        /// </summary>
        private string lastActiveSection = "";
        /// <summary>
        /// True while the blurred snapshot covers the form.
        /// </summary>
        private bool showingBlur = false;
        /// <summary>
        /// Serial of the company last logged into. The error form receives it, or an empty string
        /// before any company was opened.
        /// </summary>
        private string _activeSerial;
        /// <summary>
        /// Filter text from txtFilter, stored as typed and lower-cased only when compared; empty
        /// means no filter.
        /// </summary>
        private string _filterText = "";
        /// <summary>
        /// Number of open overlays sharing one blur. showBackgroundBlur adds one per call, and
        /// removeBackgroundBlur takes one per call but drops the snapshot only when the count is 1.
        /// </summary>
        private int OpenedDialogs = 0;
        /// <summary>
        /// Set just before LogoutEvent is raised. FormClosed then skips Application.Exit, and
        /// FormClosing closes the alert forms.
        /// </summary>
        private bool _inLogout = false;
        /// <summary>
        /// User and login token captured in the constructor. Leaving impersonation restores this
        /// token, and opening a company without impersonation builds the company user from this
        /// saved user.
        /// </summary>
        private User _savedLoggedInUser;
        private TokenData _savedLoginToken;
        /// <summary>
        /// Remaining time handed to each new TwoFactorInputControl. It is set to 10 * 60 when a
        /// code is sent and copied back from the control's timer after each attempt, so a retry
        /// continues the same countdown.
        /// </summary>
        private int verificationExpireTime = 600;
        /// <summary>
        /// Number of organizations that have controls on the company page. It is reset to 25 on
        /// each load and raised by loadMoreOrganizations.
        /// </summary>
        private int _loadedOrganizations = 25;
        /// <summary>
        /// Current SignalR connection; each EstablishHubConnection call replaces it, together with
        /// the notificationHub proxy below.
        /// </summary>
        private HubConnection hubConnection;
        private IHubProxy notificationHub;
        // The handler joined to the connection's Error, kept so that it can be taken off again.
        private Action<Exception> hubErrorHandler;

        /// <summary>
        /// Notification banners on screen, in the order assesMessageBoxLocation stacks them. A
        /// banner leaves the list when its close event fires.
        /// </summary>
        List<MessageBox> _messageBoxes = new List<MessageBox>();


        #endregion
        /// <summary>
        /// Builds the window and loads the company page at once. The saved user and token are read
        /// before anything can impersonate. loadCompanyPage must fill _companies before
        /// loginUsingQuickAccess looks for a flagged company, so with such a company the
        /// constructor already opens it. The hub is not started here; InitializeAsync does that.
        /// </summary>
        public CompanySelectionForm()
        {
            InitializeComponent();
            setButtons();
            setLabels();


            _savedLoggedInUser = Syveza.SharedSession.Session.Users.CurrentUser.UserInfo;
            _savedLoginToken = Syveza.SharedSession.Session.ApiClient.LoginToken;
            _folderCountActions = Syveza.SharedSession.Session.ApiClient.GetFolderCountActions();

            loadCompanyPage(true);
            loginUsingQuickAccess();

            Syveza.SharedSession.Session.Exceptions.onError +=
                new Syveza.Exceptions.onErrorEventHandler(Exceptions_onError);

            // TopBar
            topBarControl1.ProfileButtonClicked += TopBarControl1_ProfileButtonClicked;
            topBarControl1.LogoutButtonClicked += TopBarControl1_LogoutButtonClicked;
            topBarControl1.MessageHistoryButtonClicked += TopBarControl1_MessageHistoryButtonClicked;
            topBarControl1.CloseMessageHistory += TopBarControl1_CloseMessageHistory;
            topBarControl1.ShowImpersonationCompanies += TopBarControl1_ShowImpersonationCompanies;

            topBarControl1.setWorkingAs(Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.Name);

            Syveza.SharedSession.Session.Translate.onLanguageChanged +=
                new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);

            // The dashboard button, the settings button and the separator show only when the user
            // administers at least one company; an empty admin list hides all three.
            List<CustomerInfo> companies = Syveza.SharedSession.Session.ApiClient.GetAdminCompanies();

            if (companies.Count == 0)
            {
                layoutDashboard.ContentVisible = false;
                btnDashboard.Visible = false;

                layoutSettings.ContentVisible = false;
                btnSettings.Visible = false;

                simpleSeparator1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }
            else
            {
                simpleSeparator1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;

                layoutSettings.ContentVisible = true;
                btnSettings.Visible = true;

                layoutDashboard.ContentVisible = true;
                btnDashboard.Visible = true;
            }


            // The top bar's impersonation button follows the user's CanImpersonate flag.
            if (Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.CanImpersonate) {
                topBarControl1.ShowImpersonationButton();
            } else {
                topBarControl1.HideImpersonationButton();
            }
        }

        /// <summary>
        /// Call InitializeAsync after companySelectionForm has shown.
        /// </summary>
        /// <returns></returns>
        public async Task InitializeAsync()
        {
            // Starts the hub without a serial header, so only message pushes are handled until a
            // company is opened.
            await EstablishHubConnection().ConfigureAwait(false);

        }

        /// <summary>
        /// Used for when app loads and we are not imitating a company.
        /// </summary>
        /// <returns></returns>
        private async Task EstablishHubConnection()
        {
            // Both overloads tear down the previous connection first. The error handler is
            // detached before Stop, so an error raised while stopping cannot reach
            // ReEstablishHubConnection and build another connection. Exceptions from Stop and
            // Start are swallowed, and the window keeps working without pushes.
            if(hubConnection != null)
            {
                hubConnection.Error -= hubErrorHandler;
                try
                {
                    hubConnection.Stop(new TimeSpan(1000));
                } catch (Exception ex)
                {

                }
            }

            // The hub address comes from the configuration key HUB_CONNECTION_URL.
            string hubUrl = Syveza.SharedSession.Session.ApiClient.GetInvoiceConfigurationValueByKey("HUB_CONNECTION_URL");

            hubConnection = new HubConnection(hubUrl);
            notificationHub = hubConnection.CreateHubProxy("notificationHub");
            // A push only reloads notifications. loadMessages(false) leaves pop-ups out, so
            // pop-ups come only from calls with includePop set, such as initializeMessages.
            notificationHub.On<string, object>("SendMessageToWinForm", (name, data) =>
            {
                loadMessages(false);
            });
            // Stored so the next call can detach it; after an error it rebuilds the connection
            // without a serial.
            hubErrorHandler = (e) => ReEstablishHubConnection(e, null);
            hubConnection.Error += hubErrorHandler;

            try
            {
                await hubConnection.Start().ConfigureAwait(false);
            }
            catch(Exception ex)
            {

            }
        }

        /// <summary>
        /// Used when company is selected and already have been logged in. Needs to mutate the connection with a serial header.
        /// </summary>
        /// <param name="serial"></param>
        /// <returns></returns>
        private async Task EstablishHubConnection(string serial)
        {
            if (hubConnection != null) {
                hubConnection.Error -= hubErrorHandler;
                try {
                    hubConnection.Stop(new TimeSpan(1000));
                } catch (Exception ex) {
                }
            }
            string hubUrl = Syveza.SharedSession.Session.ApiClient.GetInvoiceConfigurationValueByKey("HUB_CONNECTION_URL");

            hubConnection = new HubConnection(hubUrl);
            notificationHub = hubConnection.CreateHubProxy("notificationHub");
            // The proxy is also published on the shared session's Notifications, so other code can
            // reach the company-bound hub.
            Syveza.SharedSession.Session.Notifications.Hub = notificationHub;

            // The Serial and UserId headers are added before Start is called, so they are part of
            // the connection from its first request.
            hubConnection.Headers.Add(new KeyValuePair<String, String>("Serial", serial));
            hubConnection.Headers.Add(new KeyValuePair<String, String>("UserId", Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.Id.ToString()));
            notificationHub.On<string, object>("SendMessageToWinForm", (name, data) =>
            {
                loadMessages(false);
            });

            // Company pushes: creditor updates refresh the creditors, dimension updates refresh
            // the data lists with an empty key, and account schedule updates refresh the "kontonr"
            // list.
            notificationHub.On<string, object>("sendUpdateCreditors", (name, data) =>
            {
                Syveza.SharedSession.Session.Creditors.RefreshUpdatedCreditors();
            });

            notificationHub.On<string, object>("sendUpdateDimensions", (name, data) =>
            {
                Syveza.SharedSession.Session.Invoices.FireRefreshDataList("");
            });

            notificationHub.On<string, object>("sendUpdateAccountSchedules", (name, data) =>
            {
                Syveza.SharedSession.Session.Invoices.FireRefreshDataList("kontonr");
            });

            // Only the document refresh is marshalled to the UI thread with Invoke. The pushed
            // item id is not used.
            notificationHub.On<Guid>("sendRefreshDocument", (ItemId) =>
            {
                Invoke((MethodInvoker)delegate ()
                {
                    Syveza.SharedSession.Session.Invoices.FireonReloadCurrentList();

                });
            });


            // The lambda captures serial, so a reconnect after an error keeps the company headers.
            hubErrorHandler = (Exception e) => ReEstablishHubConnection(e, serial);
            hubConnection.Error += hubErrorHandler;

            try {
                await hubConnection.Start().ConfigureAwait(false);
            } catch (Exception ex) {

            }
        }

        /// <summary>
        /// async void because it is attached as an Error handler. A null exception does nothing. A
        /// non-empty serial reconnects with company headers; anything else reconnects with the
        /// plain connection.
        /// </summary>
        private async void ReEstablishHubConnection(Exception ex, string serial)
        {

            if (ex != null)
            {
                if (!String.IsNullOrEmpty(serial))
                {
                    await EstablishHubConnection(serial).ConfigureAwait(false);
                }
                else
                {
                    await EstablishHubConnection().ConfigureAwait(false);
                }
            }
        }

        /// <summary>
        /// Toggles impersonation. Entering saves the current token, installs the token returned by
        /// ValidateImpersonationLogin for the saved user's login and marks the client as imitating.
        /// Leaving restores the saved token and the top bar name. Both paths empty _companies, so
        /// loadCompanyPage(false) fetches the list for the new token.
        /// </summary>
        private void TopBarControl1_ShowImpersonationCompanies(object sender, EventArgs e)
        {
            if (!Syveza.SharedSession.Session.ApiClient.isImitating)
            {
                _savedLoginToken = Syveza.SharedSession.Session.ApiClient.LoginToken;
                Syveza.SharedSession.Session.ApiClient.LoginToken = Syveza.SharedSession.Session.ApiClient.ValidateImpersonationLogin(
                    "<CLIENT_ID>",
                    "<CLIENT_SECRET>",
                    _savedLoggedInUser.Login,
                    "BatchFlow");

                Syveza.SharedSession.Session.ApiClient.isImitating = true;
                // The top bar shows the literal "SyveZa" while impersonating and the saved user's
                // name otherwise.
                topBarControl1.setWorkingAs("SyveZa");

                _companies = new List<CustomerInfo>();
                loadCompanyPage(false);
            }
            else
            {
                Syveza.SharedSession.Session.ApiClient.LoginToken = _savedLoginToken;
                Syveza.SharedSession.Session.ApiClient.isImitating = false;
                topBarControl1.setWorkingAs(_savedLoggedInUser.Name);

                _companies = new List<CustomerInfo>();
                loadCompanyPage(false);
            }
        }

        /// <summary>
        /// Used for iniatilizing messages being fetched.
        /// </summary>
        public void initializeMessages()
        {
            loadMessages();
        }

        /// <summary>
        /// Opens the first company flagged QuickAccess in the cached list, through the same handler
        /// as a click. Nothing happens when no company is flagged or the list is empty.
        /// </summary>
        private void loginUsingQuickAccess()
        {
            var QuickAccessCompany = _companies.Where(x => x.QuickAccess).FirstOrDefault();
            if (QuickAccessCompany == null)
                return;

            CtrlContainer_handleCompanyClicked(this, new CompanyClickedEventArgs()
            {
                customerInfo = QuickAccessCompany
            });
        }

        /// <summary>
        /// Shows each reported error modally, with the active serial attached.
        /// </summary>
        private void Exceptions_onError(string Message, Exception ex)
        {
            ShowErrorForm Error = new ShowErrorForm();

            Error.Message = Message;
            Error.exception = ex;
            Error.Serial = String.IsNullOrEmpty(_activeSerial) ? "" : _activeSerial;

            Error.Initialize();

            Error.ShowDialog();
        }

        /// <summary>
        /// Relabels the navigation buttons after a language change.
        /// </summary>
        private void Translate_onLanguageChanged()
        {
            setLabels();
        }

        /// <summary>
        /// Fetches published notifications and pop-ups. When both come back null, the message icon
        /// is switched off. Otherwise pop-ups are merged into the notification list only when
        /// includePop is set, and the icon is switched on when the merged list has any entry. Each
        /// entry is routed by its MessageType: notifications become banners and pop-ups become
        /// centred PopupMessageControls.
        /// </summary>
        private void loadMessages(bool includePop = true)
        {

            alertControl1.FormLocation = AlertFormLocation.TopRight;

            List<MessageDTO> MsgSmallList = Syveza.SharedSession.Session.ApiClient.messages_GetPublished(MessageType.NOTIFICATION, ShowMessageType.BOTH);
            List<MessageDTO> MsgPopList = Syveza.SharedSession.Session.ApiClient.messages_GetPublished(MessageType.POPUP, ShowMessageType.BOTH);

            if (MsgSmallList == null && MsgPopList == null)
            {
                topBarControl1.SetMessageIcon(false);
            }
            else
            {
                if (MsgSmallList == null) MsgSmallList = new List<MessageDTO>();

                // Tilføj lige dem der skal popup med det samme
                if (includePop && MsgPopList != null)
                {
                    if (MsgPopList.Count() > 0)
                    {
                        MsgSmallList.AddRange(MsgPopList);
                    }
                }


                // Sur besked i icon på topbar
                if (MsgSmallList.Count() > 0)
                    topBarControl1.SetMessageIcon(true);



                // Vis beskederne
                foreach (MessageDTO Msg in MsgSmallList)
                {
                    switch (Msg.MessageType)
                    {
                        case MessageType.NOTIFICATION:
                            ShowMessageBox(Msg);
                            break;
                        case MessageType.POPUP:
                            ShowPopupControl(Msg);
                            break;
                    }

                }
            }

        }

        /// <summary>
        /// Once the handle exists, the banner is built through Invoke, because hub callbacks can
        /// reach this method off the UI thread. Before that it runs directly.
        /// </summary>
        public void ShowMessageBox(MessageDTO message)
        {
            if (this.IsHandleCreated)
            {
                this.Invoke(new MethodInvoker(delegate { invokeShowMessageBox(message); }));
            }
            else
            {
                invokeShowMessageBox(message);
            }

        }

        private void invokeShowMessageBox(MessageDTO message)
        {
            // A reload (the hub's push) brings the banners already open again.
            if (_messageBoxes.Any(x => x.Message.Id == message.Id)) return;
            MessageBox MessageBox = new MessageBox();
            int diffFromLeft = this.Width - 35 - MessageBox.Width;

            MessageBox.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            MessageBox.Message = message;
            // The banner is listed before the restack, so assesMessageBoxLocation places it last,
            // below the older ones. Its close handler removes it and restacks the rest.
            _messageBoxes.Add(MessageBox);

            this.Controls.Add(MessageBox);
            MessageBox.Show(message.Header, message.Body, getMessageImage(message), message.ReadMoreUrl);
            if(_messageBoxes.Count > 0) assesMessageBoxLocation();

            MessageBox.ClosedMessageEvent += (object sender, MessageBoxClosedEventArgs e) =>
            {
                _messageBoxes.Remove(MessageBox);
                assesMessageBoxLocation();
            };
        }

        /// <summary>
        /// Stacks banners from y = 60 down the right edge, 26 pixels in from the form's right side,
        /// with 8 pixels between them. For two banners 90 high, the first sits at y 60 and the
        /// second at 60 + 90 + 8 = 158.
        /// </summary>
        private void assesMessageBoxLocation()
        {
            if(_messageBoxes.Count > 0)
            {
                int topMostMessage = 60;

                _messageBoxes.ForEach(box => {
                    box.Location = new Point(this.Width - 15 - 11 - box.Width, topMostMessage);
                    box.Visible = true;
                    box.BringToFront();
                    topMostMessage += box.Height + 8;
                });
                
            }
        }

        /// <summary>
        /// Always goes through Invoke, so the form's handle must already exist. The pop-up height
        /// is the form height minus 120, and the pop-up is centred: on a form 1068 high it gets
        /// height 948 and top 534 - 474 = 60. Closing it releases one blur count.
        /// </summary>
        public void ShowPopupControl(MessageDTO message)
        {
            this.Invoke(new MethodInvoker(delegate
            {
                PopupMessageControl PopMessage = new PopupMessageControl(message);

                this.Controls.Add(PopMessage);
                PopMessage.Visible = true;
                PopMessage.MaximumSize = new System.Drawing.Size(PopMessage.Width, this.Height - 40 - 80);
                PopMessage.Size = new System.Drawing.Size(PopMessage.Width, this.Height - 40 - 80);
                PopMessage.Location = new Point(this.Width / 2 - PopMessage.Width / 2, this.Height / 2 - PopMessage.Height / 2);
                PopMessage.Anchor = AnchorStyles.None;
                PopMessage.PopupClosed += handleEventRemoveBackgroundBlur;
                showBackgroundBlur();
                PopMessage.BringToFront();
            }));
        }

        /// <summary>
        /// Builds the banner icon from IconData. Missing, empty or unreadable data give null, and
        /// the banner shows without an image.
        /// </summary>
        private Image getMessageImage(MessageDTO message)
        {
            try
            {
                if (message.IconData != null && message.IconData.Length > 0)
                {
                    using (var ms = new MemoryStream(message.IconData))
                    {
                        return Image.FromStream(ms);
                    }
                }
                else
                {
                    return null;
                }
            }
            catch (Exception)
            {
                return null;
            }

        }

        /// <summary>
        /// The window title carries the entry assembly's version, and the four navigation buttons
        /// take translated texts.
        /// </summary>
        private void setLabels()
        {
            this.Text = String.Format("BatchFlow ({0})", System.Reflection.Assembly.GetEntryAssembly().GetName().Version);

            btnCompanies.Text = Syveza.SharedSession.Session.Translate.GetText("COMPANIES");
            btnDashboard.Text = Syveza.SharedSession.Session.Translate.GetText("DASHBOARD");
            btnSettingsUsers.Text = Syveza.SharedSession.Session.Translate.GetText("USER_SETTINGS");
            btnSettings.Text = Syveza.SharedSession.Session.Translate.GetText("SETTINGS");

        }

        private void TopBarControl1_ProfileButtonClicked(object sender, EventArgs e)
        {
            loadProfileSettingsPage();
        }

        /// <summary>
        /// The logout prompt is centred over a new blur count. Cancelling releases the blur;
        /// confirming raises LogoutEvent through LogoutControl_Logout.
        /// </summary>
        private void TopBarControl1_LogoutButtonClicked(object sender, EventArgs e)
        {
            LogoutControl LogoutControl = new LogoutControl();

            this.Controls.Add(LogoutControl);
            LogoutControl.Visible = true;
            LogoutControl.Location = new Point(this.Width / 2 - LogoutControl.Width / 2, this.Height / 2 - LogoutControl.Height / 2);
            LogoutControl.Anchor = AnchorStyles.None;
            LogoutControl.CancelLogout += LogoutControl_CancelLogout;
            LogoutControl.Logout += LogoutControl_Logout;
            showBackgroundBlur();
            LogoutControl.BringToFront();
            LogoutControl.Focus();
        }


        /// <summary>
        /// The history panel opens at the right edge, 35 pixels below the top bar, without a blur.
        /// The top bar's close event removes it.
        /// </summary>
        private void TopBarControl1_MessageHistoryButtonClicked(object sender, EventArgs e)
        {
            List<MessageDTO> MessageList = Syveza.SharedSession.Session.ApiClient.messages_GetHistory(ShowMessageType.BOTH);

            MessageHistoryControl MessageHistory = new MessageHistoryControl(MessageList);

            this.Controls.Add(MessageHistory);
            MessageHistory.Visible = true;
            MessageHistory.Location = new Point(this.Width - MessageHistory.Width - 35, topBarControl1.Height + 35);
            MessageHistory.Anchor = AnchorStyles.None;
            MessageHistory.BringToFront();

        }

        private void TopBarControl1_CloseMessageHistory(object sender, EventArgs e)
        {
            try
            {
                // ToList copies the matches first, so removing them does not change Controls while
                // it is being enumerated.
                Controls.OfType<MessageHistoryControl>().ToList().ForEach(x => Controls.Remove(x));
            }
            catch (Exception)
            { }
        }

        /// <summary>
        /// Only flags the logout and raises the event. The prompt and its blur count stay in place.
        /// </summary>
        private void LogoutControl_Logout(object sender, EventArgs e)
        {
            _inLogout = true;
            LogoutEvent?.Invoke(this, e);
        }

        private void LogoutControl_CancelLogout(object sender, EventArgs e)
        {
            removeBackgroundBlur();
        }

        /// <summary>
        /// Shows profile settings in the panel. The waiting form pair adds and releases one blur
        /// count. setActiveNavigationButton(null) enables all three navigation buttons.
        /// lastActiveSection is left unchanged, so Close returns to the earlier page.
        /// </summary>
        private void loadProfileSettingsPage()
        {
            OpenWaitingForm();

            clearTablePanelControls();
            users = Syveza.SharedSession.Session.ApiClient.GetUserList();

            _profileSettings = new ProfileSettings();
            _profileSettings.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            _profileSettings.Dock = DockStyle.Top;
            _profileSettings.initialize();

            _profileSettings.CloseButtonClicked += Settings_CloseButtonClicked;
            _profileSettings.OpenValidatedPhoneDialog += Settings_OpenValidatedPhoneDialog;
            addTablePanelControl(_profileSettings, true);
            topBarControl1.setActivePage(Syveza.SharedSession.Session.Translate.GetText("PROFILE_SETTINGS"));
            topBarControl1.setProfileButtonActive();

            CloseWaitingForm();
            setActiveNavigationButton(null);
        }

        /// <summary>
        /// Prefills the dialog with the validated phone, or with the plain phone when no validated
        /// one exists.
        /// </summary>
        private void Settings_OpenValidatedPhoneDialog(object sender, EventArgs e)
        {
            EditValidatedPhoneControl EditControl = new EditValidatedPhoneControl();

            this.Controls.Add(EditControl);
            EditControl.Visible = true;
            EditControl.Location = new Point(this.Width / 2 - EditControl.Width / 2, this.Height / 2 - EditControl.Height / 2);
            EditControl.Anchor = AnchorStyles.None;
            EditControl.UpdateValidatedPhone += EditControl_UpdateValidatedPhone;
            EditControl.CancelButtonClicked += EditControl_CancelButtonClicked;
            if (!String.IsNullOrEmpty(Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.ValidatedPhone))
            {
                EditControl.ExamplePhoneNumber = Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.ValidatedPhone;
            }
            else if(!String.IsNullOrEmpty(Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.Phone))
            {
                EditControl.ExamplePhoneNumber = Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.Phone;
            }
            
            EditControl.initialize();
            showBackgroundBlur();
            EditControl.BringToFront();
        }

        private void EditControl_CancelButtonClicked(object sender, EventArgs e)
        {
            removeBackgroundBlur();
        }

        /// <summary>
        /// Releases the edit dialog's blur, then sends a code. On success only the last two
        /// characters are shown, so "12345678" shows "78"; this needs a number of at least two
        /// characters. The input control then gets a fresh 600 and a new blur count. If sending
        /// fails, a "something went wrong" dialog opens instead.
        /// </summary>
        private void EditControl_UpdateValidatedPhone(object sender, UpdateValidatedPhoneArgs e)
        {
            removeBackgroundBlur();
            _validatedPhoneNumber = e.PhoneNumber;
            bool didSend = Syveza.SharedSession.Session.ApiClient.SendVerificationToNumber(e.PhoneNumber);
            if (didSend)
            {
                string phoneNumber = e.PhoneNumber.Substring(e.PhoneNumber.Length - 2);
                showBackgroundBlur();
                verificationExpireTime = 10 * 60; //Reset the verification expire time from the last attempt
                twoFactorControl = new TwoFactorInputControl(null, verificationExpireTime);
                twoFactorControl.phoneNumber = phoneNumber;
                twoFactorControl.resetTimer(verificationExpireTime);
                twoFactorControl.Location = new Point(this.Width / 2 - twoFactorControl.Width / 2, (this.Height / 2) - twoFactorControl.Height / 2);
                twoFactorControl.Visible = true;
                twoFactorControl.initialize();
                this.Controls.Add(twoFactorControl);
                twoFactorControl.Anchor = AnchorStyles.None;
                twoFactorControl.VerificationAttempt += TwofactorControl_VerificationAttempt;
                twoFactorControl.CancelButtonClicked += TwofactorControl_CancelButtonClicked;
                twoFactorControl.ResendVerificationCode += TwofactorControl_ResendVerificationCode;
                twoFactorControl.BringToFront();
                twoFactorControl.SetFocus();
            }
            else
            {
                OpenDialog(Syveza.SharedSession.Session.Translate.GetText("SOMETHING_WENT_WRONG"), " ");
            }
        }

        private void TwofactorControl_CancelButtonClicked(object sender, EventArgs e)
        {
            removeBackgroundBlur();
        }

        /// <summary>
        /// Releases the input control's blur, keeps the time left on its timer, then asks the API
        /// to store the number. On success it shows a confirmation, writes the number to the
        /// current user and to any open profile page, and clears the pending number. On a wrong
        /// code it builds a new input control with the mismatch text and the time left, so the
        /// countdown does not restart.
        /// </summary>
        private void TwofactorControl_VerificationAttempt(object sender, VerificationAttemptArgs e)
        {
            removeBackgroundBlur();
            verificationExpireTime = twoFactorControl.verificationExpireTimer;
            bool result = Syveza.SharedSession.Session.ApiClient.UpdateValidatedPhoneNumber(_validatedPhoneNumber, e.verificationCode);
            if (result)
            {
                DialogControl dialog = OpenDialog(Syveza.SharedSession.Session.Translate.GetText("BATCHWEB_LBL_NUMBER_CHANGED"), Syveza.SharedSession.Session.Translate.GetText("NUMBER_UPDATED_FOR_TWOFACTOR"), null, null);
                Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.ValidatedPhone = _validatedPhoneNumber;
                if(_profileSettings != null) _profileSettings.SetNewValidatedPhoneNumber(_validatedPhoneNumber);
                _validatedPhoneNumber = "";
            }
            else
            {
                string phoneNumber = _validatedPhoneNumber.Substring(_validatedPhoneNumber.Length - 2);
                showBackgroundBlur();
                twoFactorControl = new TwoFactorInputControl(Syveza.SharedSession.Session.Translate.GetText("VERIFICATION_ERROR_MISMATCH"), verificationExpireTime);
                twoFactorControl.phoneNumber = phoneNumber;
                twoFactorControl.Location = new Point(this.Width / 2 - twoFactorControl.Width / 2, (this.Height / 2) - twoFactorControl.Height / 2);
                twoFactorControl.Visible = true;
                twoFactorControl.initialize();
                twoFactorControl.Anchor = AnchorStyles.None;
                this.Controls.Add(twoFactorControl);
                twoFactorControl.VerificationAttempt += TwofactorControl_VerificationAttempt;
                twoFactorControl.CancelButtonClicked += TwofactorControl_CancelButtonClicked;
                twoFactorControl.ResendVerificationCode += TwofactorControl_ResendVerificationCode;
                twoFactorControl.BringToFront();
                twoFactorControl.SetFocus();
            }
        }

        /// <summary>
        /// Resends only while a number is pending. After a successful update the field is empty and
        /// this does nothing.
        /// </summary>
        private void TwofactorControl_ResendVerificationCode(object sender, EventArgs e)
        {
            if (!String.IsNullOrEmpty(_validatedPhoneNumber)) Syveza.SharedSession.Session.ApiClient.SendVerificationToNumber(_validatedPhoneNumber);
        }

        private void Settings_CloseButtonClicked(object sender, EventArgs e)
        {
            loadPreviouslyOpenedSection();
        }

        /// <summary>
        /// Any other value, including the initial empty string, leaves the panel as it is.
        /// </summary>
        private void loadPreviouslyOpenedSection()
        {
            switch (lastActiveSection)
            {
                case "CompanyPage":
                    loadCompanyPage();
                    break;
                case "DashboardPage":
                    loadDashboardPage();
                    break;
                case "UsersSettingsPage":
                    loadUsersSettingsPage();
                    break;
            }
        }

        /// <summary>
        /// Rebuilds the company page. The cached list is fetched only when empty, then filtered and
        /// grouped into organizations, and only the first 25 are rendered between SuspendLayout and
        /// ResumeLayout. With showLoading false, no waiting form opens and no blur count is used.
        /// </summary>
        private void loadCompanyPage(bool showLoading = true)
        {
            _loadedOrganizations = 25;
            if (showLoading) OpenWaitingForm();
            tablePanel1.SuspendLayout();
            clearTablePanelControls();
            List<CustomerInfo> companyList = _companies;
            organizations = new List<Organization>();

            if (companyList.Count == 0)
            {
                companyList = Syveza.SharedSession.Session.ApiClient.GetCompanies();
                _companies = companyList;
            }

            // Both sides are lower-cased, so "nord" matches a Name or DisplayName containing
            // "Nordic".
            if (_filterText != "")
            {
                companyList = companyList.Where(x => (x.Name.ToLower().Contains(_filterText.ToLower()) || x.DisplayName.ToLower().Contains(_filterText.ToLower()))).ToList();
            }

            // OrderByDescending puts favourites (true) before the rest, and GroupBy keeps keys in
            // order of first appearance. Organizations holding a favourite therefore come first:
            // companies X (not a favourite) and Y (a favourite) give groups Y, X. Without
            // favourites the API order is kept.
            var groupedCompanies = companyList.GroupBy(x => x.Name);
            if (companyList.Where(x => x.isFavorite == true).Count() > 0)
            {
                groupedCompanies = companyList.OrderByDescending(x => x.isFavorite).GroupBy(x => x.Name);
            }

            foreach (var i in groupedCompanies)
            {
                Organization organization = new Organization();
                organization.organizationName = i.Key;
                List<CustomerInfo> customers = i.ToList();
                // Each company gets only the count actions carrying its Id, highest SortOrder
                // first.
                if (_folderCountActions != null) customers.ForEach(c => c.countActions = _folderCountActions.Where(x => x.CompanyId == c.Id).OrderByDescending(x => x.SortOrder).ToList());
                organization.companyList = customers;

                organizations.Add(organization);
            }

            bool shouldDisableIsFav = false;
            // The session login "syveza" gets the list without favourite controls. The same check
            // is repeated in loadMoreOrganizations so that later pages match the first one.
            if (Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.Login == "syveza")
                shouldDisableIsFav = true;

            // Renders the first page; tablePanel1_Scroll and TablePanel1_MouseWheel add more.
            foreach (Organization o in organizations.Take(_loadedOrganizations))
            {
                addCompaniesControl(o, shouldDisableIsFav);
            }

            tablePanel1.ResumeLayout();
            topBarControl1.setActivePage(Syveza.SharedSession.Session.Translate.GetText("COMPANIES"));
            lastActiveSection = "CompanyPage";
            if (showLoading) CloseWaitingForm();
            setActiveNavigationButton(btnCompanies);

        }

        /// <summary>
        /// For SimpleButtons directly under the form: UltraFlat style, no style controller and no
        /// focus rectangle.
        /// </summary>
        private void setButtons()
        {
            // Skin faerver alle knapperne - pis...
            foreach (DevExpress.XtraEditors.SimpleButton btn in Controls.OfType<DevExpress.XtraEditors.SimpleButton>())
            {
                btn.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);
                btn.StyleController = null;

                btn.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            }

        }

        /// <summary>
        /// Paints a separator item solid red and marks it handled, so the default drawing is
        /// skipped.
        /// </summary>
        private void simpleSeparator_CustomDraw(object sender, DevExpress.XtraLayout.ItemCustomDrawEventArgs e)
        {
            if (e.Item is DevExpress.XtraLayout.SimpleSeparator)
            {
                e.Cache.FillRectangle(System.Drawing.Brushes.Red, e.Bounds);
                e.Handled = true;
            }
        }


        /// <summary>
        /// Draws each item as usual, then adds a silver outline.
        /// </summary>
        private void imageListBoxControl1_DrawItem(object sender, DevExpress.XtraEditors.ListBoxDrawItemEventArgs e)
        {
            e.DefaultDraw();
            e.Graphics.DrawRectangle(System.Drawing.Pens.Silver, e.Bounds);

        }

        /// <summary>
        /// Builds one container per organization, bound to its companies and to the shared count
        /// actions. The container is docked to the top, sized by imageListSize and kept in
        /// companiesContainers, and its clicks come back to this form's handlers.
        /// </summary>
        public void addCompaniesControl(Organization organization, bool hideFavorites)
        {
            CompaniesContainer Ctrl = new CompaniesContainer(hideFavorites);
            Ctrl.companyName = organization.organizationName;
            Ctrl.bs.DataSource = organization.companyList;
            Ctrl.companyLists = organization.companyList;
            Ctrl.folderCountActions = _folderCountActions;

            Ctrl.initialize();
            Ctrl.AutoSize = false;
            Ctrl.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            Ctrl.Dock = DockStyle.Top;
            Ctrl.Size = new System.Drawing.Size(-1, Ctrl.imageListSize);

            Ctrl.handleCompanyClicked += CtrlContainer_handleCompanyClicked;
            Ctrl.handleCompanyQuickAccessClicked += CtrlContainer_handleCompanyQuickAccessClicked;
            Ctrl.handleEditActionCountsClicked += CtrlContainer_handleEditActionCountsClicked;

            addTablePanelControl(Ctrl, true);
            companiesContainers.Add(Ctrl);
        }

        /// <summary>
        /// Reads DBTYPE for the clicked serial. Contract archives get a warning. For any other type
        /// the countable folders are listed, with labels passed through ParseValues, and nothing
        /// opens when there are none. Agree reloads the counts and the page; cancel releases the
        /// blur.
        /// </summary>
        private void CtrlContainer_handleEditActionCountsClicked(object sender, CompanyClickedEventArgs e)
        {
            string DbType = Syveza.SharedSession.Session.ApiClient.GetInvoiceConfigurationValueBySerialAndKey(e.customerInfo.Serial, "DBTYPE");
            switch (DbType)
            {
                case "CONTRACTARCHIVE":
                    OpenDialog(Syveza.SharedSession.Session.Translate.GetText("WARNING"), Syveza.SharedSession.Session.Translate.GetText("CANNOT_COUNT_CONTRACTARCHIVE"), null, null);
                    break;

                default:
                    CustomerInfo selectedCompany = e.customerInfo;
                    List<TreeMenuItem> availableFolders = Syveza.SharedSession.Session.ApiClient.GetCountableTreeMenuitems(selectedCompany.Serial);
                    if (availableFolders != null && availableFolders.Count > 0) {
                        availableFolders.ForEach(x => x.Label = Syveza.SharedSession.Session.Invoices.ParseValues(x.Label));

                        showBackgroundBlur();
                        SelectDocumentCountControl SelectDocCountControl = new SelectDocumentCountControl();
                        SelectDocCountControl.AvailableFolders = availableFolders;
                        SelectDocCountControl.Customer = selectedCompany;
                        SelectDocCountControl.Initialize();
                        SelectDocCountControl.Visible = true;
                        SelectDocCountControl.AgreeDialog += refreshCompanyCounts;
                        SelectDocCountControl.CancelDialog += handleEventRemoveBackgroundBlur;
                        SelectDocCountControl.Location = new Point(this.Width / 2 - SelectDocCountControl.Width / 2, this.Height / 2 - SelectDocCountControl.Height / 2);
                        SelectDocCountControl.Anchor = AnchorStyles.None;
                        this.Controls.Add(SelectDocCountControl);
                        SelectDocCountControl.BringToFront();
                    }

                    break;
            }


        }

        /// <summary>
        /// Blur count trace: the count dialog leaves it at 1, loadCompanyPage's waiting form takes
        /// it to 2 and back to 1, and the final removeBackgroundBlur finds 1 and drops the
        /// snapshot.
        /// </summary>
        private void refreshCompanyCounts(object sender, EventArgs e)
        {
            _folderCountActions = Syveza.SharedSession.Session.ApiClient.GetFolderCountActions();
            loadCompanyPage();
            removeBackgroundBlur();
        }

        /// <summary>
        /// Clears the quick-access flag on each flagged company in every container through the API,
        /// stopping at the first failure with an error dialog. It then sends the flipped flag for
        /// the clicked company, and flips the local flag only when the API accepts.
        /// </summary>
        private void CtrlContainer_handleCompanyQuickAccessClicked(object sender, CompanyClickedEventArgs e)
        {
            CustomerInfo CompanyToSet = e.customerInfo;

            foreach (var companiesContainer in companiesContainers)
            {
                foreach (var company in companiesContainer.companyLists.Where(x => x.QuickAccess).ToList())
                {
                    if (!Syveza.SharedSession.Session.ApiClient.SetCustomerQuickAccess(company.Id, false))
                    {
                        OpenDialog(Syveza.SharedSession.Session.Translate.GetText("ERROR"), Syveza.SharedSession.Session.Translate.GetText("SOMETHING_WENT_WRONG"), null, null);
                        return;
                    }
                    company.QuickAccess = false;
                }
                companiesContainer.updateContextVisibility();
            }


            if (!Syveza.SharedSession.Session.ApiClient.SetCustomerQuickAccess(CompanyToSet.Id, !CompanyToSet.QuickAccess))
            {
                OpenDialog(Syveza.SharedSession.Session.Translate.GetText("ERROR"), Syveza.SharedSession.Session.Translate.GetText("SOMETHING_WENT_WRONG"), null, null);
            }
            else
                CompanyToSet.QuickAccess = !CompanyToSet.QuickAccess;
        }

        /// <summary>
        /// async void click handler, also used by loginUsingQuickAccess. A null customerInfo does
        /// nothing. A failed company login closes the waiting form and shows the API's error
        /// description, or a translated text for the inactive-database case, then returns before
        /// any session state changes.
        /// </summary>
        private async void CtrlContainer_handleCompanyClicked(object sender, CompanyClickedEventArgs e)
        {
            if (e.customerInfo != null)
            {
                OpenWaitingForm();
                bool loginResult = false;

                loginResult = Syveza.SharedSession.Session.ApiClient.ValidateCompanyLogin(e.customerInfo.Serial);

                if (!loginResult)
                {
                    CloseWaitingForm();

                    if (Syveza.SharedSession.Session.ApiClient.Response.error.error_description == "Database is no longer active")
                    {
                        OpenDialog(Syveza.SharedSession.Session.Translate.GetText("ERROR"), Syveza.SharedSession.Session.Translate.GetText("BATCHWEB_LBL_DATABASE_INACTIVE"), null, null);
                    }
                    else
                        OpenDialog(Syveza.SharedSession.Session.Translate.GetText("ERROR"), Syveza.SharedSession.Session.ApiClient.Response.error.error_description, null, null);

                    return;
                }

                // From here the session switches to the company: active serial, database, hub with
                // serial headers, cleared configuration cache and cleared counts on every
                // container. The await keeps the UI context, so the steps after it run on the UI
                // thread.
                _activeSerial = e.customerInfo.Serial;

                ServerDatabase ServerDb = Syveza.SharedSession.Session.Invoices.GetDatabase(e.customerInfo.Serial);
                Syveza.SharedSession.Session.Invoices.CurrentDatabase = ServerDb;
                await EstablishHubConnection(_activeSerial);
                Syveza.SharedSession.Session.Configuration.ClearCache();
                companiesContainers.ForEach(x => x.ClearDocumentCounts());
                companiesContainers.ForEach(x => x.ClearMissingPaymentInfo());

                if (
                    Syveza.SharedSession.Session.Users.CurrentUser.UserInfo != null &&
                    Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.LanguageKey.Length > 0
                    )
                {
                    // Setting the language to empty first makes the second assignment a change of
                    // value, even when the key matches the current one.
                    Syveza.SharedSession.Session.Translate.Language = "";
                    Syveza.SharedSession.Session.Translate.Language = Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.LanguageKey;
                }

                CompanyUser CompanyUser = new CompanyUser();
                // While impersonating, the company user is the one found under the login
                // "syveza". If that lookup finds no user, an empty CompanyUser is used.
                if (Syveza.SharedSession.Session.ApiClient.isImitating)
                {
                    User syvezaUser = Syveza.SharedSession.Session.ApiClient.GetUserByLogin("syveza");
                    if (syvezaUser != null)
                        CompanyUser = Syveza.SharedSession.Session.Users.GetCompanyUserById(syvezaUser.Id);
                }
                else
                {
                    CompanyUser = Syveza.SharedSession.Session.Users.GetCompanyUserById(_savedLoggedInUser.Id);
                    CompanyUser.UserInfo = _savedLoggedInUser;
                }

                Syveza.SharedSession.Session.Users.CurrentUser = CompanyUser;
                Syveza.SharedSession.Session.Configuration.Check();

                // Chosen by the company's DBTYPE. INVOICE and CONTRACTARCHIVE fill the form with
                // their master control and hide mainWindow. BOARD and PROJECTS only record the
                // type, and any other value records UNKNOWN.
                switch (Syveza.SharedSession.Session.Configuration.GetKeyValue("DBTYPE"))
                {
                    case "INVOICE":
                        {
                            // Er det en BFOnline sværm 
                            Syveza.SharedSession.Session.Configuration.DatabaseType = Syveza.DatabaseType.INVOICES;

                            Faktura.MasterControl_Invoices MasterControl = new Faktura.MasterControl_Invoices();

                            // The control stays hidden while it initialises, and the view name is
                            // applied only when one was given. It is added and brought to the
                            // front before mainWindow is hidden.
                            MasterControl.Visible = false;
                            if (!String.IsNullOrEmpty(e.viewNameToOpen))
                                MasterControl.MenuTree.SelectedViewName = e.viewNameToOpen;
                            MasterControl.ShowOnlyMissingPaymentInvoices = e.ShowOnlyMissingPaymentInvoices;
                            MasterControl.Initialize();
                            MasterControl.Dock = DockStyle.Fill;
                            MasterControl.Visible = true;
                            MasterControl.MenuTree.SelectDefaultNode();

                            this.Controls.Add(MasterControl);
                            MasterControl.BringToFront();
                            mainWindow.Visible = false;
                            MasterControl.Focus();


                            // Warns when 0 to 5 active days remain: 3 warns, while 6 or -1 do not.
                            // Only users with execute rights on ERPEXPORT, STARTFLOW or ADMIN see
                            // it, and "{0}" in the text becomes the day count. The returned dialog
                            // is brought in front of the master control.
                            if (Convert.ToInt32(Syveza.SharedSession.Session.ApiClient.Token.ActiveDaysLeft) <= 5 &&
                                Convert.ToInt32(Syveza.SharedSession.Session.ApiClient.Token.ActiveDaysLeft) > -1)
                            {
                                if (Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("ERPEXPORT").Execute ||
                                    Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("STARTFLOW").Execute ||
                                    Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("ADMIN").Execute
                                    )
                                {
                                    DialogControl dialog = OpenDialog(Syveza.SharedSession.Session.Translate.GetText("WARNING"),
                                        Syveza.SharedSession.Session.Translate.GetText("BATCHWEB_LBL_DEACTIVATION_DAYS_LEFT").Replace("{0}",
                                        Syveza.SharedSession.Session.ApiClient.Token.ActiveDaysLeft),
                                        null, null);
                                    dialog.BringToFront();
                                }

                            }

                            // Uses the same 0-to-5 window and permissions for missing payment
                            // days. A value of 0 switches to the deadline-passed header and text.
                            if (Convert.ToInt32(Syveza.SharedSession.Session.ApiClient.Token.MissingPaymentDaysLeft) <= 5 &&
                                Convert.ToInt32(Syveza.SharedSession.Session.ApiClient.Token.MissingPaymentDaysLeft) > -1)
                            {
                                if (Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("ERPEXPORT").Execute ||
                                    Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("STARTFLOW").Execute ||
                                    Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("ADMIN").Execute
                                    )
                                {
                                    string message = "";
                                    string header = Syveza.SharedSession.Session.Translate.GetText("UNPAID_INVOICE_HEADER");

                                    if (Convert.ToInt32(Syveza.SharedSession.Session.ApiClient.Token.MissingPaymentDaysLeft) == 0)
                                    {
                                        // Er en frist på ulige tider (under 24t), så vis anden besked hvis vi lander på 0
                                        message = Syveza.SharedSession.Session.Translate.GetText("UNPAID_INVOICE_COMPANY_DEADLINE_PASSED_MESSAGE").Replace("{0}",
                                                Syveza.SharedSession.Session.ApiClient.Token.MissingPaymentDaysLeft);
                                        header = Syveza.SharedSession.Session.Translate.GetText("UNPAID_INVOICE_DEADLINE_PASSED_HEADER");
                                    }
                                    else
                                    {
                                        message = Syveza.SharedSession.Session.Translate.GetText("UNPAID_INVOICE_COMPANY_MESSAGE").Replace("{0}",
                                                Syveza.SharedSession.Session.ApiClient.Token.MissingPaymentDaysLeft);
                                        header = Syveza.SharedSession.Session.Translate.GetText("UNPAID_INVOICE_HEADER");
                                    }

                                    DialogControl dialog = OpenDialog(header, message, null, null);
                                    dialog.BringToFront();
                                }

                            }
                            break;
                        }
                    case "CONTRACTARCHIVE":
                        {
                            // Af en eller anden årsag virker ContractArchive-controlleren ikke, hvis den ikke bliver
                            // loadet efter hovedvinduet er i synsfeltet - open SelectionForm() modalt og virker, men ikke
                            // fra dette vindue.
                            ContractArchive.MasterControl MasterContract = new ContractArchive.MasterControl();

                            MasterContract.Visible = false;
                            MasterContract.Initialize();
                            MasterContract.Dock = DockStyle.Fill;
                            MasterContract.Visible = true;

                            this.Controls.Add(MasterContract);
                            MasterContract.BringToFront();
                            mainWindow.Visible = false;
                            MasterContract.Focus();

                            // Same activity warning and permissions as for an invoice company.
                            if (Convert.ToInt32(Syveza.SharedSession.Session.ApiClient.Token.ActiveDaysLeft) <= 5 &&
                                Convert.ToInt32(Syveza.SharedSession.Session.ApiClient.Token.ActiveDaysLeft) > -1)
                            { 
                                if (Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("ERPEXPORT").Execute ||
                                    Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("STARTFLOW").Execute ||
                                    Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("ADMIN").Execute
                                    )
                                {
                                    DialogControl dialog = OpenDialog(Syveza.SharedSession.Session.Translate.GetText("WARNING"),
                                        Syveza.SharedSession.Session.Translate.GetText("BATCHWEB_LBL_DEACTIVATION_DAYS_LEFT").Replace("{0}",
                                        Syveza.SharedSession.Session.ApiClient.Token.ActiveDaysLeft),
                                        null, null);
                                    dialog.BringToFront();
                                }
                            }

                            // The missing-payment window shows the unpaid invoice text, as for an invoice company.
                            if (Convert.ToInt32(Syveza.SharedSession.Session.ApiClient.Token.MissingPaymentDaysLeft) <= 5 &&
                                Convert.ToInt32(Syveza.SharedSession.Session.ApiClient.Token.MissingPaymentDaysLeft) > -1)
                            {
                                if (Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("ERPEXPORT").Execute ||
                                    Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("STARTFLOW").Execute ||
                                    Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("ADMIN").Execute
                                    )
                                {
                                    DialogControl dialog = OpenDialog(Syveza.SharedSession.Session.Translate.GetText("UNPAID_INVOICE_HEADER"),
                                        Syveza.SharedSession.Session.Translate.GetText("UNPAID_INVOICE_COMPANY_MESSAGE").Replace("{0}",
                                        Syveza.SharedSession.Session.ApiClient.Token.MissingPaymentDaysLeft),
                                        null, null);
                                    dialog.BringToFront();
                                }
                            }

                            break;
                        }

                    case "BOARD":
                        {
                            // Hvis det er BoardnetSvælgeren - sæt config til den værdi
                            Syveza.SharedSession.Session.Configuration.DatabaseType = Syveza.DatabaseType.BOARD;
                            break;
                        }

                    case "PROJECTS":
                        {
                            // Hvis det er Gesamtprojektet - sæt config til den værdi
                            Syveza.SharedSession.Session.Configuration.DatabaseType = Syveza.DatabaseType.PROJECTS;
                            break;
                        }

                    default:
                        Syveza.SharedSession.Session.Configuration.DatabaseType = Syveza.DatabaseType.UNKNOWN;
                        break;
                }

                // Subscribed on every successful open. Invoices_onLogout unsubscribes itself, so
                // one subscription is live per opened company.
                Syveza.SharedSession.Session.Invoices.onLogout += Invoices_onLogout;
                CloseWaitingForm();
            }
        }

        /// <summary>
        /// Opens a blur count and then the wait form. A failing ShowWaitForm is ignored but the
        /// blur count stays, so CloseWaitingForm must still follow.
        /// </summary>
        private void OpenWaitingForm()
        {
            showBackgroundBlur();
            try
            {
                splashScreenManager1.ShowWaitForm();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Closes the wait form if it is shown and releases one blur count. Errors are logged as
        /// fatal.
        /// </summary>
        private void CloseWaitingForm()
        {
            try
            {
                if (splashScreenManager1.IsSplashFormVisible) splashScreenManager1.CloseWaitForm();
                removeBackgroundBlur();
            }
            catch (Exception exception)
            {
                Syveza.SharedSession.Session.Logging.Fatal("Failed to remove splash", "CompanySelectionForm", "CloseWaitingForm", exception);
            }


        }

        /// <summary>
        /// Runs on the session's logout from a company. It removes either master control, shows the
        /// company list again and resets the session through CleanUp.
        /// </summary>
        private void Invoices_onLogout()
        {

            foreach (var MasterControl in Controls.OfType<Faktura.MasterControl_Invoices>())
            {
                Controls.Remove(MasterControl);
            }

            foreach (var MasterControl in Controls.OfType<ContractArchive.MasterControl>())
            {
                Controls.Remove(MasterControl);
            }

            Syveza.SharedSession.Session.Invoices.onLogout -= Invoices_onLogout;

            mainWindow.Visible = true;

            CleanUp();
        }

        /// <summary>
        /// Keeps the signed-in user's info in a fresh CompanyUser, drops the API token, database,
        /// server and caches, unlocks items and clears per-company counts. SuppressErrors is raised
        /// for the unlock and cache steps and lowered before the hub reconnects without a serial.
        /// </summary>
        private async void CleanUp()
        {
            Syveza.SharedSession.Session.Exceptions.SuppressErrors = true;

            Syveza.SharedSession.Session.Invoices.UnLockAllItems();
            Syveza.SharedSession.Session.Invoices.ClearAllCache();
            Syveza.SharedSession.Session.Invoices.CurrentDatabase = null;
            Syveza.SharedSession.Session.Invoices.CurrentServer = null;

            User user = Syveza.SharedSession.Session.Users.CurrentUser.UserInfo;
            Syveza.SharedSession.Session.Users.CurrentUser = new CompanyUser();
            Syveza.SharedSession.Session.Users.CurrentUser.UserInfo = user;

            Syveza.SharedSession.Session.ApiClient.Token = null;
            Syveza.SharedSession.Session.Configuration.ClearCache();

            Syveza.SharedSession.Session.Exceptions.SuppressErrors = false;
            Syveza.SharedSession.Session.ApiClient.HasMatchIntegration = false;
            companiesContainers.ForEach(x => x.ClearDocumentCounts());
            companiesContainers.ForEach(x => x.ClearMissingPaymentInfo());
            await EstablishHubConnection().ConfigureAwait(false);
        }

        /// <summary>
        /// Adds a row as high as the panel and places the control one row above the last. After
        /// clearTablePanelControls there is one 26-pixel row, so the first control goes to row 0
        /// with a new row 1 below it, and the second to row 1 with row 2 below it. The last row
        /// stays empty. With setRow false, no row is set.
        /// </summary>
        private void addTablePanelControl(Control control, bool setRow = true)
        {
            tablePanel1.Rows.AddRange(new DevExpress.Utils.Layout.TablePanelRow[]
            {
                new DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.Absolute, this.tablePanel1.Height)
            });

            tablePanel1.Controls.Add(control);
            tablePanel1.SetColumn(control, 0);
            if (setRow) tablePanel1.SetRow(control, tablePanel1.Rows.Count - 2);
            tablePanel1.AutoScroll = true;
            tablePanel1.AlwaysScrollActiveControlIntoView = true;
        }

        /// <summary>
        /// With company containers present, the panel grows and scrolls. A single users page or
        /// dashboard is stretched to the panel size.
        /// </summary>
        private void CompanySelectionForm_Resize(object sender, EventArgs e)
        {
            if (companiesContainers.Count > 0)
            {
                tablePanel1.AutoScroll = true;
                tablePanel1.AutoSize = true;
                tablePanel1.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            }

            if (tablePanel1.Controls.Count == 1)
            {
                if (tablePanel1.Controls[0] is UsersSettings ||
                    tablePanel1.Controls[0] is MainDashboardControl)
                {
                    tablePanel1.Controls[0].Size = tablePanel1.Size;
                }
            }
        }

        /// <summary>
        /// Swaps the sidebar to the settings set: companies and dashboard are hidden, user settings
        /// and back are shown, and settings stays disabled until btnGoBack restores the set and
        /// reloads the company page.
        /// </summary>
        private void btnSettings_Click(object sender, EventArgs e)
        {
            layoutCompanies.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            layoutDashboard.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            layoutSettingsUsers.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            layoutBackButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;

            btnSettings.Enabled = false;

            loadUsersSettingsPage();
        }

        private void btnGoBack_Click(object sender, EventArgs e)
        {
            layoutSettingsUsers.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            layoutBackButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;

            layoutCompanies.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            layoutDashboard.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;

            btnSettings.Enabled = true;

            loadCompanyPage();
        }

        /// <summary>
        /// Gives the dashboard only the admin companies of INVOICE type and sizes it to the panel.
        /// </summary>
        private void loadDashboardPage()
        {
            clearTablePanelControls();

            List<CustomerInfo> adminCompanies = Syveza.SharedSession.Session.ApiClient.GetAdminCompanies().Where(x => x.DbType == DatabaseType.INVOICE).ToList();

            MainDashboardControl dashboard = new MainDashboardControl(adminCompanies);
            dashboard.AutoSize = true;
            dashboard.Dock = DockStyle.Fill;
            dashboard.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            dashboard.Size = tablePanel1.Size;

            addTablePanelControl(dashboard, false);

            setActiveNavigationButton(btnDashboard);

            topBarControl1.setActivePage(Syveza.SharedSession.Session.Translate.GetText("DASHBOARD"));
            lastActiveSection = "DashboardPage";

            tablePanel1.ResumeLayout();
        }

        /// <summary>
        /// A disabled navigation button marks the active page; the designer gives the disabled
        /// state a background alpha of 15 instead of 35. The other buttons are enabled, and null
        /// enables all three. The profile button is reset first.
        /// </summary>
        private void setActiveNavigationButton(DevExpress.XtraEditors.SimpleButton btnActive)
        {
            topBarControl1.setProfileButtonInactive();
            var toggleActive = new List<DevExpress.XtraEditors.SimpleButton> { btnCompanies, btnSettingsUsers, btnDashboard };

            if (btnActive != null)
                btnActive.Enabled = false;

            foreach (var Btn in toggleActive)
            {
                if (Btn != btnActive)
                {
                    Btn.Enabled = true;
                }
            }
        }

        /// <summary>
        /// Reloads the users from the API, hides service users and wires the add, edit,
        /// out-of-office, reload and remove events back to this form. The dialogs those events open
        /// reload through this method.
        /// </summary>
        private void loadUsersSettingsPage()
        {
            OpenWaitingForm();
            tablePanel1.SuspendLayout();
            clearTablePanelControls();
            List<User> userList = Syveza.SharedSession.Session.ApiClient.GetUserList();
            users = userList;

            UsersSettings userSettings = new UsersSettings();
            userSettings.users = userList.Where(x => !x.ServiceUser).ToList();
            userSettings.initialize(null);
            userSettings.AutoSize = false;
            userSettings.Dock = DockStyle.Fill;
            userSettings.Size = new Size(userSettings.Width, tablePanel1.Height);
            userSettings.OpenAddUserPopup += Settings_OpenAddUserPopup;
            userSettings.OpenAddUserToCompanyPopup += Settings_OpenAddUserToCompanyPopup;
            userSettings.OpenEditOutOfOfficePopup += Settings_OpenEditOutOfOfficePopup;
            userSettings.ReloadData += Settings_ReloadData;
            userSettings.RemoveUserFromCompany += Settings_RemoveUserFromCompany;
            addTablePanelControl(userSettings, true);

            topBarControl1.setActivePage(Syveza.SharedSession.Session.Translate.GetText("USER_SETTINGS"));
            lastActiveSection = "UsersSettingsPage";

            tablePanel1.ResumeLayout();
            CloseWaitingForm();
            setActiveNavigationButton(btnSettingsUsers);
        }

        /// <summary>
        /// The removal dialog takes one blur count. Closing releases it; a change releases it and
        /// reloads the users page.
        /// </summary>
        private void Settings_RemoveUserFromCompany(object sender, CompanyActionEventArgs e)
        {
            RemoveUserFromCompanyControl Form = new RemoveUserFromCompanyControl();

            this.Controls.Add(Form);
            Form.company = e.CompanyUserSetting;
            Form.user = e.SelectedUser;
            Form.CloseDialogEvent += handleEventRemoveBackgroundBlur;
            Form.Visible = true;
            Form.Location = new Point(this.Width / 2 - Form.Width / 2, this.Height / 2 - Form.Height / 2);
            Form.Anchor = AnchorStyles.None;
            Form.HandleChangedEvent += removeUserFromCompanyControl_HandleChangedEvent;
            Form.initialize();
            showBackgroundBlur();
            Form.BringToFront();
        }

        private void removeUserFromCompanyControl_HandleChangedEvent(object sender, EventArgs e)
        {
            removeBackgroundBlur();
            loadUsersSettingsPage();
        }

        /// <summary>
        /// Save and cancel each release the dialog's blur count.
        /// </summary>
        private void Settings_OpenEditOutOfOfficePopup(object sender, EditOutOfOfficeArgs e)
        {
            var control = new EditOutOfOfficeControl();
            this.Controls.Add(control);
            control.HandleCancelButtonClicked += handleEventRemoveBackgroundBlur;
            control.HandleSaveButtonClicked += handleEventRemoveBackgroundBlur;
            control.user = e.user;
            control.Visible = true;
            control.Location = new Point(this.Width / 2 - control.Width / 2, this.Height / 2 - control.Height / 2);
            control.Anchor = AnchorStyles.None;
            control.initialize();
            showBackgroundBlur();
            control.BringToFront();
        }
        /// <summary>
        /// Shared handler that releases one blur count for overlays that close themselves.
        /// </summary>
        private void handleEventRemoveBackgroundBlur(object sender, EventArgs e)
        {
            removeBackgroundBlur();
        }

        private void Settings_ReloadData(object sender, EventArgs e)
        {
            loadUsersSettingsPage();
        }

        private void Settings_OpenAddUserToCompanyPopup(object sender, AddUserToCompanyArgs e)
        {
            OpenCreateUserPopup(e.CompanyUserSetting, e.user);
        }

        private void Settings_OpenAddUserPopup(object sender, EventArgs e)
        {
            OpenCreateUserPopup();
        }

        /// <summary>
        /// The dashboard button is wired to this handler.
        /// </summary>
        private void btnSettingsCompanies_Click(object sender, EventArgs e)
        {
            loadDashboardPage();
        }

        /// <summary>
        /// Empties the panel and leaves the single 26-pixel row that addTablePanelControl builds
        /// on.
        /// </summary>
        private void clearTablePanelControls()
        {
            tablePanel1.Controls.Clear();
            tablePanel1.Rows.Clear();
            tablePanel1.Rows.AddRange(new DevExpress.Utils.Layout.TablePanelRow[]
            {
                new DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.Absolute, 26)
            });
        }

        private void btnCompanies_Click(object sender, EventArgs e)
        {
            loadCompanyPage();
        }

        private void btnSettingsUsers_Click(object sender, EventArgs e)
        {
            loadUsersSettingsPage();
        }

        /// <summary>
        /// Without arguments the control creates a user; with both a company setting and a user it
        /// edits that user. Its height is capped at the form height. Closing releases the blur
        /// count, and a change reloads the users page.
        /// </summary>
        public void OpenCreateUserPopup(CompanyUserSetting userSetting = null, User user = null)
        {
            CreateUserControl CreateUser = new CreateUserControl();

            this.Controls.Add(CreateUser);
            CreateUser.Visible = true;
            CreateUser.Location = new Point(this.Width / 2 - CreateUser.Width / 2, this.Height / 2 - CreateUser.Height / 2);
            CreateUser.Anchor = AnchorStyles.None;
            CreateUser.MaximumSize = new System.Drawing.Size(CreateUser.Width, this.Height);
            CreateUser.CloseControl += handleEventRemoveBackgroundBlur;
            CreateUser.HandleChangeEvent += NewUser_HandleChangeEvent;
            if (userSetting != null && user != null)
            {
                CreateUser.Editing = true;
                CreateUser.userSetting = userSetting;
                CreateUser.user = user;
            }
            CreateUser.initialize();
            showBackgroundBlur();
            CreateUser.BringToFront();
        }

        private void NewUser_HandleChangeEvent(object sender, EventArgs e)
        {
            loadUsersSettingsPage();
        }

        /// <summary>
        /// Centres a dialog over a new blur count, which agree and cancel both release. The dialog
        /// is returned so callers can bring it in front of controls added later, such as a master
        /// control.
        /// </summary>
        public DialogControl OpenDialog(string header, string message, string ok = null, string cancel = null)
        {
            DialogControl Dialog = new DialogControl(header, message, ok, cancel);

            this.Controls.Add(Dialog);
            Dialog.Visible = true;
            Dialog.Location = new Point(this.Width / 2 - Dialog.Width / 2, this.Height / 2 - Dialog.Height / 2);
            Dialog.Anchor = AnchorStyles.None;
            Dialog.AgreeDialog += handleEventRemoveBackgroundBlur;
            Dialog.CancelDialog += handleEventRemoveBackgroundBlur;
            showBackgroundBlur();
            Dialog.BringToFront();
            return Dialog;
        }

        /// <summary>
        /// Same as the other overload, with an action colour passed to the dialog.
        /// </summary>
        public DialogControl OpenDialog(Color actionColor, string header, string message, string ok = null, string cancel = null)
        {
            DialogControl Dialog = new DialogControl(actionColor, header, message, ok, cancel);

            this.Controls.Add(Dialog);
            Dialog.Visible = true;
            Dialog.Location = new Point(this.Width / 2 - Dialog.Width / 2, this.Height / 2 - Dialog.Height / 2);
            Dialog.Anchor = AnchorStyles.None;
            Dialog.AgreeDialog += handleEventRemoveBackgroundBlur;
            Dialog.CancelDialog += handleEventRemoveBackgroundBlur;
            showBackgroundBlur();
            Dialog.BringToFront();
            return Dialog;
        }

        /// <summary>
        /// Shows a blur in the background.
        /// </summary>
        private void showBackgroundBlur()
        {
            // Only a call made while no blur is shown creates it: mainWindow is disabled,
            // snapshotted, blurred with radius 1 and shown in a PictureBox filling the form. Later
            // calls only raise the count.
            if (!showingBlur)
            {
                // Background blur
                // Lav screenshot og loop gennem hver pixel og sæt dem til den gennemsnitelige farve.
                // sæt et picturebox til at fylde hele, og sæt billedet som picture. Lav picturebox til mainWindow.

                mainWindow.Enabled = false;

                System.Windows.Forms.PictureBox background = new System.Windows.Forms.PictureBox();

                this.Controls.Add(background);
                background.Dock = DockStyle.Fill;

                Bitmap b = SyveZa.BatchFlow4.Interface.Filters.BackgroundFilter.Screenshot.TakeSnapshot(mainWindow);
                SyveZa.BatchFlow4.Interface.Filters.BackgroundFilter.BitmapFilter.GaussianBlur(b, 1);
                background.Image = b;
                background.SizeMode = PictureBoxSizeMode.StretchImage;
                background.BringToFront();

                showingBlur = true;
            }

            OpenedDialogs += 1;
        }

        /// <summary>
        /// Removes a blur in the background.
        /// </summary>
        private void removeBackgroundBlur()
        {
            // The snapshot goes only when the last counted overlay closes. With two open, the
            // first removal takes the count from 2 to 1 and keeps the blur. The second finds 1,
            // removes every PictureBox directly on the form along with its image, and re-enables
            // mainWindow.
            if (showingBlur && OpenedDialogs == 1)
            {
                mainWindow.Enabled = true;
                foreach (var pb in Controls.OfType<System.Windows.Forms.PictureBox>())
                {
                    Controls.Remove(pb);
                    pb.Dispose();

                    var i = pb.Image;
                    if (i != null) i.Dispose();
                }

                showingBlur = false;
            }

            OpenedDialogs -= 1;
        }

        /// <summary>
        /// With an owner, the form is centred over it and then maximised. Without one, the
        /// designer's CenterParent start position applies.
        /// </summary>
        private void CompanySelectionForm_Load(object sender, EventArgs e)
        {
            // Flyt Valgform'en til en god position og maksimer dens størrelse
            if (Owner != null)
            {
                Location = new Point(Owner.Location.X + Owner.Width / 2 - Width / 2,
                    Owner.Location.Y + Owner.Height / 2 - Height / 2);

                Screen screen = Screen.FromControl(this);
                Rectangle workingArea = screen.WorkingArea;
                WindowState = FormWindowState.Maximized;
            }
        }

        /// <summary>
        /// Closing outside a logout ends the application.
        /// </summary>
        private void CompanySelectionForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (!_inLogout) Application.Exit();
        }

        /// <summary>
        /// Shows the filter box at the top right under the top bar and focuses it, or hides it.
        /// Hiding leaves _filterText unchanged.
        /// </summary>
        private void toggleFilter()
        {
            if (!txtFilter.Visible)
            {
                txtFilter.Location = new Point(this.Width - txtFilter.Width - 2, topBarControl1.Height + 2);
                txtFilter.Visible = true;
                txtFilter.BringToFront();
                txtFilter.StyleController = null;
                txtFilter.Anchor = AnchorStyles.Top | AnchorStyles.Right;
                txtFilter.Focus();
            }
            else
            {
                txtFilter.Visible = false;
            }
        }

        /// <summary>
        /// Ctrl+F toggles the filter and Ctrl+D opens the logout prompt. KeyPreview is on, so the
        /// form sees these keys even while a child control has focus.
        /// </summary>
        private void CompanySelectionForm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Control && e.KeyCode == Keys.F)
            {
                e.SuppressKeyPress = true;
                e.Handled = true;
                toggleFilter();
            }

            if (e.Control && e.KeyCode == Keys.D)
            {
                TopBarControl1_LogoutButtonClicked(this, e);
            }
        }

        /// <summary>
        /// Enter applies the text as the filter, and empty text clears it; both reload the company
        /// page without the waiting form. Every key is marked handled.
        /// </summary>
        private void txtFilter_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                DevExpress.XtraEditors.TextEdit filter = (DevExpress.XtraEditors.TextEdit)sender;
                if (filter.Text == "")
                {
                    _filterText = "";
                    loadCompanyPage(false);
                    return;
                }

                _filterText = filter.Text;
                loadCompanyPage(false);
            }

            e.Handled = true;
        }

        /// <summary>
        /// While a master control is open (mainWindow hidden), pending work is saved and item locks
        /// are released with error reporting suppressed. On logout the alert forms are closed too.
        /// </summary>
        private void CompanySelectionForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (!mainWindow.Visible)
            {
                Syveza.SharedSession.Session.Exceptions.SuppressErrors = true;
                Syveza.SharedSession.Session.Invoices.OnEnsureEverythingIsSaved(true);
                Syveza.SharedSession.Session.Invoices.UnLockAllItems();
            }

            if (_inLogout)
            {
                RemoveMessages();
            }
        }

        /// <summary>
        /// An alert closed with its close button is reported to the API as Closed. The message is
        /// taken from the alert's Tag.
        /// </summary>
        private void alertControl1_FormClosing(object sender, AlertFormClosingEventArgs e)
        {
            if (e.AlertForm.Buttons.CloseButton.State == AlertButtonState.Pressed)
            {
                MessageDTO message = e.AlertForm.AlertInfo.Tag as MessageDTO;
                Syveza.SharedSession.Session.ApiClient.message_UserStatus_Update(message.Id, (int)Syveza.BFOnline.Library.Requests.Batchflow4MessageStatus.Closed);
            }
        }

        /// <summary>
        /// The first alert moves 80 pixels down and 25 left; later ones move 10 down and 25 left.
        /// All show at full opacity, and AlertForm_Shown then sets the final position.
        /// </summary>
        private void alertControl1_BeforeFormShow(object sender, AlertFormEventArgs e)
        {
            if (alertControl1.AlertFormList.Count == 0)
            {
                e.Location = new Point(e.AlertForm.Location.X, e.AlertForm.Location.Y + 80);
                e.Location = new Point(e.Location.X - 25, e.Location.Y);
            }
            else
            {
                e.Location = new Point(e.AlertForm.Location.X - 25, e.AlertForm.Location.Y + 10);
            }

            e.AlertForm.OpacityLevel = 1d;
            e.AlertForm.Shown += AlertForm_Shown;
        }

        /// <summary>
        /// Puts the alert in the bottom-right corner of the client area: PointToScreen of
        /// ClientSize is that corner on screen, and the alert's size is subtracted. A client area
        /// at (100, 80) of size 1860 x 1068 with a 300 x 120 alert gives (1660, 1028).
        /// </summary>
        private void AlertForm_Shown(object sender, EventArgs e)
        {
            Form alertForm = sender as Form;
            Point location = this.PointToScreen(new Point(this.ClientSize));
            location.Offset(-alertForm.Width, -alertForm.Height);
            alertForm.Location = location;
        }

        /// <summary>
        /// Each alert starts with its pin button pressed.
        /// </summary>
        private void alertControl1_FormLoad(object sender, AlertFormLoadEventArgs e)
        {
            e.Buttons.PinButton.SetDown(true);
        }

        /// <summary>
        /// Opens the read-more link only for http or https addresses, checked after trimming and
        /// ignoring case. The click is recorded through the API before the link opens.
        /// </summary>
        private void alertControl1_AlertClick(object sender, AlertClickEventArgs e)
        {
            MessageDTO message = e.Info.Tag as MessageDTO;
            if (message != null)
            {
                if (message.ReadMoreUrl.Trim().Length > 0 &&
                    (message.ReadMoreUrl.Trim().ToLower().StartsWith("http://") || message.ReadMoreUrl.Trim().ToLower().StartsWith("https://")))
                {
                    Syveza.SharedSession.Session.ApiClient.message_UserStatus_Update(message.Id, (int)Syveza.BFOnline.Library.Requests.Batchflow4MessageStatus.ClickedReadMore);
                    Process.Start(message.ReadMoreUrl);
                }
            }
        }

        /// <summary>
        /// Closes every alert form.
        /// </summary>
        private void RemoveMessages()
        {
            foreach (AlertForm alertForm in alertControl1.AlertFormList)
            {
                alertForm.Close();
            }
        }

        /// <summary>
        /// Same shortcuts as CompanySelectionForm_KeyDown, on the preview path.
        /// </summary>
        private void CompanySelectionForm_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (e.Control && e.KeyCode == Keys.F)
            {
                toggleFilter();
            }

            if (e.Control && e.KeyCode == Keys.D)
            {
                TopBarControl1_LogoutButtonClicked(this, e);
            }
        }

        /// <summary>
        /// Adds up to 10 more organizations and advances the counter by the number actually added.
        /// With 32 organizations the first page shows 25, the next call adds 7 and reaches 32, and
        /// further calls add none.
        /// </summary>
        private void loadMoreOrganizations()
        {
            bool hideFavorites = false;
            if (Syveza.SharedSession.Session.Users.CurrentUser.UserInfo.Login == "syveza")
                hideFavorites = true;

            var nextOrganizations = organizations.Skip(_loadedOrganizations).Take(10);
            _loadedOrganizations += nextOrganizations.Count();

            foreach (Organization o in nextOrganizations)
            {
                addCompaniesControl(o, hideFavorites);
            }
        }

        /// <summary>
        /// Maximum - LargeChange + 1 is the largest value a scroll bar reaches, so the next page
        /// loads when the thumb hits the bottom and organizations remain. With Maximum 2000 and
        /// LargeChange 996, that value is 1005.
        /// </summary>
        private void tablePanel1_Scroll(object sender, DevExpress.XtraEditors.XtraScrollEventArgs e)
        {
            if (lastActiveSection != "CompanyPage") return;

            var scroll = tablePanel1.VerticalScroll;
            if (e.NewValue == scroll.Maximum - scroll.LargeChange + 1)
            {
                if (_loadedOrganizations != organizations.Count)
                {
                    loadMoreOrganizations();
                }
            }
        }

        /// <summary>
        /// Predicts the scroll value after the wheel step; Delta is negative when scrolling down.
        /// From 900, a step of -120 gives 1020, which passes a bound of 1005 and loads the next
        /// page. When every organization is loaded, loadMoreOrganizations adds nothing.
        /// </summary>
        public void TablePanel1_MouseWheel(object sender, MouseEventArgs e)
        {
            if (lastActiveSection != "CompanyPage") return;

            var scroll = tablePanel1.VerticalScroll;
            int newValue = scroll.Value - e.Delta;
            if (newValue >= scroll.Maximum - scroll.LargeChange + 1)
            {
                loadMoreOrganizations();
            }
        }

        /// <summary>
        /// Disposes the designer components before the base form.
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
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CompanySelectionForm));
            this.splashScreenManager1 = new DevExpress.XtraSplashScreen.SplashScreenManager(this, typeof(WaitForm1), true, true);
            this.mainWindow = new DevExpress.XtraLayout.LayoutControl();
            this.contentWindow = new DevExpress.XtraLayout.LayoutControl();
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.btnGoBack = new DevExpress.XtraEditors.SimpleButton();
            this.btnSettingsUsers = new DevExpress.XtraEditors.SimpleButton();
            this.btnDashboard = new DevExpress.XtraEditors.SimpleButton();
            this.btnSettings = new DevExpress.XtraEditors.SimpleButton();
            this.btnCompanies = new DevExpress.XtraEditors.SimpleButton();
            this.layoutControl3 = new DevExpress.XtraLayout.LayoutControl();
            this.tablePanel1 = new DevExpress.Utils.Layout.TablePanel();
            this.layoutControlGroup4 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutControlItem5 = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlGroup1 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutContent = new DevExpress.XtraLayout.LayoutControlItem();
            this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.layoutCompanies = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutSettings = new DevExpress.XtraLayout.LayoutControlItem();
            this.simpleSeparator1 = new DevExpress.XtraLayout.SimpleSeparator();
            this.layoutDashboard = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutSettingsUsers = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutBackButton = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlGroup2 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutControlItem4 = new DevExpress.XtraLayout.LayoutControlItem();
            this.Root = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutControlItem2 = new DevExpress.XtraLayout.LayoutControlItem();
            this.txtFilter = new DevExpress.XtraEditors.TextEdit();
            this.navBarGroup2 = new DevExpress.XtraNavBar.NavBarGroup();
            this.navBarItem1 = new DevExpress.XtraNavBar.NavBarItem();
            this.navBarItem2 = new DevExpress.XtraNavBar.NavBarItem();
            this.navBarGroup1 = new DevExpress.XtraNavBar.NavBarGroup();
            this.layoutControlGroup3 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutControlItem12 = new DevExpress.XtraLayout.LayoutControlItem();
            this.ribbonPage1 = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.ribbonPageCategory1 = new DevExpress.XtraBars.Ribbon.RibbonPageCategory();
            this.alertControl1 = new DevExpress.XtraBars.Alerter.AlertControl(this.components);
            this.topBarControl1 = new SyveZa.BatchFlow4.Interface.Controls.TopBarControl();
            this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
            this.companyItem2 = new SyveZa.BatchFlow4.Interface.Controls.CompanyItem();
            this.companyItem1 = new SyveZa.BatchFlow4.Interface.Controls.CompanyItem();
            ((System.ComponentModel.ISupportInitialize)(this.mainWindow)).BeginInit();
            this.mainWindow.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.contentWindow)).BeginInit();
            this.contentWindow.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl3)).BeginInit();
            this.layoutControl3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.tablePanel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutContent)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutCompanies)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutSettings)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.simpleSeparator1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutDashboard)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutSettingsUsers)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutBackButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFilter.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem12)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
            this.SuspendLayout();
            // 
            // splashScreenManager1
            // 
            this.splashScreenManager1.ClosingDelay = 500;
            // 
            // mainWindow
            // 
            this.mainWindow.BackColor = System.Drawing.Color.Transparent;
            this.mainWindow.Controls.Add(this.topBarControl1);
            this.mainWindow.Controls.Add(this.contentWindow);
            this.mainWindow.Dock = System.Windows.Forms.DockStyle.Fill;
            this.mainWindow.Location = new System.Drawing.Point(0, 0);
            this.mainWindow.Margin = new System.Windows.Forms.Padding(0);
            this.mainWindow.Name = "mainWindow";
            this.mainWindow.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(2108, 291, 650, 400);
            this.mainWindow.Root = this.Root;
            this.mainWindow.Size = new System.Drawing.Size(1860, 1068);
            this.mainWindow.TabIndex = 0;
            this.mainWindow.Text = "layoutControl1";
            // 
            // contentWindow
            // 
            this.contentWindow.AllowCustomization = false;
            this.contentWindow.Controls.Add(this.layoutControl1);
            this.contentWindow.Location = new System.Drawing.Point(0, 50);
            this.contentWindow.Margin = new System.Windows.Forms.Padding(4, 5, 4, 5);
            this.contentWindow.Name = "contentWindow";
            this.contentWindow.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(1234, 386, 650, 400);
            this.contentWindow.Root = this.layoutControlGroup2;
            this.contentWindow.Size = new System.Drawing.Size(1860, 1018);
            this.contentWindow.TabIndex = 5;
            this.contentWindow.Text = "layoutControl3";
            // 
            // layoutControl1
            // 
            this.layoutControl1.AllowCustomization = false;
            this.layoutControl1.Controls.Add(this.btnGoBack);
            this.layoutControl1.Controls.Add(this.btnSettingsUsers);
            this.layoutControl1.Controls.Add(this.btnDashboard);
            this.layoutControl1.Controls.Add(this.btnSettings);
            this.layoutControl1.Controls.Add(this.btnCompanies);
            this.layoutControl1.Controls.Add(this.layoutControl3);
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Margin = new System.Windows.Forms.Padding(4, 5, 4, 5);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(1819, 425, 650, 397);
            this.layoutControl1.Root = this.layoutControlGroup1;
            this.layoutControl1.Size = new System.Drawing.Size(1860, 1018);
            this.layoutControl1.TabIndex = 5;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // btnGoBack
            // 
            this.btnGoBack.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnGoBack.Appearance.BorderColor = System.Drawing.Color.Transparent;
            this.btnGoBack.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnGoBack.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnGoBack.Appearance.Options.UseBackColor = true;
            this.btnGoBack.Appearance.Options.UseBorderColor = true;
            this.btnGoBack.Appearance.Options.UseFont = true;
            this.btnGoBack.Appearance.Options.UseForeColor = true;
            this.btnGoBack.Appearance.Options.UseTextOptions = true;
            this.btnGoBack.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnGoBack.AppearanceDisabled.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(15)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnGoBack.AppearanceDisabled.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnGoBack.AppearanceDisabled.ForeColor = System.Drawing.Color.White;
            this.btnGoBack.AppearanceDisabled.Options.UseBackColor = true;
            this.btnGoBack.AppearanceDisabled.Options.UseFont = true;
            this.btnGoBack.AppearanceDisabled.Options.UseForeColor = true;
            this.btnGoBack.AppearanceDisabled.Options.UseTextOptions = true;
            this.btnGoBack.AppearanceDisabled.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnGoBack.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnGoBack.AppearanceHovered.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnGoBack.AppearanceHovered.ForeColor = System.Drawing.Color.White;
            this.btnGoBack.AppearanceHovered.Options.UseBackColor = true;
            this.btnGoBack.AppearanceHovered.Options.UseFont = true;
            this.btnGoBack.AppearanceHovered.Options.UseForeColor = true;
            this.btnGoBack.AppearanceHovered.Options.UseTextOptions = true;
            this.btnGoBack.AppearanceHovered.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnGoBack.AppearancePressed.BackColor = System.Drawing.Color.Transparent;
            this.btnGoBack.AppearancePressed.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnGoBack.AppearancePressed.ForeColor = System.Drawing.Color.White;
            this.btnGoBack.AppearancePressed.Options.UseBackColor = true;
            this.btnGoBack.AppearancePressed.Options.UseFont = true;
            this.btnGoBack.AppearancePressed.Options.UseForeColor = true;
            this.btnGoBack.AppearancePressed.Options.UseTextOptions = true;
            this.btnGoBack.AppearancePressed.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnGoBack.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnGoBack.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnGoBack.ImageOptions.SvgImage = global::SyveZa.BatchFlow4.Interface.Properties.Resources.back_arrow_white;
            this.btnGoBack.ImageOptions.SvgImageSize = new System.Drawing.Size(35, 35);
            this.btnGoBack.Location = new System.Drawing.Point(0, 0);
            this.btnGoBack.Margin = new System.Windows.Forms.Padding(0);
            this.btnGoBack.MaximumSize = new System.Drawing.Size(98, 0);
            this.btnGoBack.Name = "btnGoBack";
            this.btnGoBack.Padding = new System.Windows.Forms.Padding(20, 21, 20, 21);
            this.btnGoBack.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light;
            this.btnGoBack.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            this.btnGoBack.Size = new System.Drawing.Size(98, 81);
            this.btnGoBack.StyleController = this.layoutControl1;
            this.btnGoBack.TabIndex = 11;
            this.btnGoBack.Visible = false;
            this.btnGoBack.Click += new System.EventHandler(this.btnGoBack_Click);
            // 
            // btnSettingsUsers
            // 
            this.btnSettingsUsers.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnSettingsUsers.Appearance.BorderColor = System.Drawing.Color.Transparent;
            this.btnSettingsUsers.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnSettingsUsers.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnSettingsUsers.Appearance.Options.UseBackColor = true;
            this.btnSettingsUsers.Appearance.Options.UseBorderColor = true;
            this.btnSettingsUsers.Appearance.Options.UseFont = true;
            this.btnSettingsUsers.Appearance.Options.UseForeColor = true;
            this.btnSettingsUsers.Appearance.Options.UseTextOptions = true;
            this.btnSettingsUsers.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnSettingsUsers.AppearanceDisabled.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(15)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnSettingsUsers.AppearanceDisabled.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnSettingsUsers.AppearanceDisabled.ForeColor = System.Drawing.Color.White;
            this.btnSettingsUsers.AppearanceDisabled.Options.UseBackColor = true;
            this.btnSettingsUsers.AppearanceDisabled.Options.UseFont = true;
            this.btnSettingsUsers.AppearanceDisabled.Options.UseForeColor = true;
            this.btnSettingsUsers.AppearanceDisabled.Options.UseTextOptions = true;
            this.btnSettingsUsers.AppearanceDisabled.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnSettingsUsers.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnSettingsUsers.AppearanceHovered.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnSettingsUsers.AppearanceHovered.ForeColor = System.Drawing.Color.White;
            this.btnSettingsUsers.AppearanceHovered.Options.UseBackColor = true;
            this.btnSettingsUsers.AppearanceHovered.Options.UseFont = true;
            this.btnSettingsUsers.AppearanceHovered.Options.UseForeColor = true;
            this.btnSettingsUsers.AppearanceHovered.Options.UseTextOptions = true;
            this.btnSettingsUsers.AppearanceHovered.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnSettingsUsers.AppearancePressed.BackColor = System.Drawing.Color.Transparent;
            this.btnSettingsUsers.AppearancePressed.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnSettingsUsers.AppearancePressed.ForeColor = System.Drawing.Color.White;
            this.btnSettingsUsers.AppearancePressed.Options.UseBackColor = true;
            this.btnSettingsUsers.AppearancePressed.Options.UseFont = true;
            this.btnSettingsUsers.AppearancePressed.Options.UseForeColor = true;
            this.btnSettingsUsers.AppearancePressed.Options.UseTextOptions = true;
            this.btnSettingsUsers.AppearancePressed.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnSettingsUsers.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnSettingsUsers.ImageOptions.SvgImage = global::SyveZa.BatchFlow4.Interface.Properties.Resources.users_settings_white;
            this.btnSettingsUsers.ImageOptions.SvgImageSize = new System.Drawing.Size(35, 35);
            this.btnSettingsUsers.Location = new System.Drawing.Point(0, 243);
            this.btnSettingsUsers.Margin = new System.Windows.Forms.Padding(0);
            this.btnSettingsUsers.Name = "btnSettingsUsers";
            this.btnSettingsUsers.Padding = new System.Windows.Forms.Padding(20, 21, 20, 21);
            this.btnSettingsUsers.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            this.btnSettingsUsers.Size = new System.Drawing.Size(375, 81);
            this.btnSettingsUsers.StyleController = this.layoutControl1;
            this.btnSettingsUsers.TabIndex = 10;
            this.btnSettingsUsers.Text = " Brugere";
            this.btnSettingsUsers.Visible = false;
            this.btnSettingsUsers.Click += new System.EventHandler(this.btnSettingsUsers_Click);
            // 
            // btnDashboard
            // 
            this.btnDashboard.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnDashboard.Appearance.BorderColor = System.Drawing.Color.Transparent;
            this.btnDashboard.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnDashboard.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnDashboard.Appearance.Options.UseBackColor = true;
            this.btnDashboard.Appearance.Options.UseBorderColor = true;
            this.btnDashboard.Appearance.Options.UseFont = true;
            this.btnDashboard.Appearance.Options.UseForeColor = true;
            this.btnDashboard.Appearance.Options.UseTextOptions = true;
            this.btnDashboard.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnDashboard.AppearanceDisabled.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(15)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnDashboard.AppearanceDisabled.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnDashboard.AppearanceDisabled.ForeColor = System.Drawing.Color.White;
            this.btnDashboard.AppearanceDisabled.Options.UseBackColor = true;
            this.btnDashboard.AppearanceDisabled.Options.UseFont = true;
            this.btnDashboard.AppearanceDisabled.Options.UseForeColor = true;
            this.btnDashboard.AppearanceDisabled.Options.UseTextOptions = true;
            this.btnDashboard.AppearanceDisabled.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnDashboard.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnDashboard.AppearanceHovered.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnDashboard.AppearanceHovered.ForeColor = System.Drawing.Color.White;
            this.btnDashboard.AppearanceHovered.Options.UseBackColor = true;
            this.btnDashboard.AppearanceHovered.Options.UseFont = true;
            this.btnDashboard.AppearanceHovered.Options.UseForeColor = true;
            this.btnDashboard.AppearanceHovered.Options.UseTextOptions = true;
            this.btnDashboard.AppearanceHovered.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnDashboard.AppearancePressed.BackColor = System.Drawing.Color.Transparent;
            this.btnDashboard.AppearancePressed.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnDashboard.AppearancePressed.ForeColor = System.Drawing.Color.White;
            this.btnDashboard.AppearancePressed.Options.UseBackColor = true;
            this.btnDashboard.AppearancePressed.Options.UseFont = true;
            this.btnDashboard.AppearancePressed.Options.UseForeColor = true;
            this.btnDashboard.AppearancePressed.Options.UseTextOptions = true;
            this.btnDashboard.AppearancePressed.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnDashboard.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnDashboard.ImageOptions.SvgImage = global::SyveZa.BatchFlow4.Interface.Properties.Resources.combo_chart;
            this.btnDashboard.ImageOptions.SvgImageSize = new System.Drawing.Size(35, 35);
            this.btnDashboard.Location = new System.Drawing.Point(0, 162);
            this.btnDashboard.Margin = new System.Windows.Forms.Padding(0);
            this.btnDashboard.Name = "btnDashboard";
            this.btnDashboard.Padding = new System.Windows.Forms.Padding(20, 21, 20, 21);
            this.btnDashboard.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            this.btnDashboard.Size = new System.Drawing.Size(375, 81);
            this.btnDashboard.StyleController = this.layoutControl1;
            this.btnDashboard.TabIndex = 9;
            this.btnDashboard.Text = " Dashboard";
            this.btnDashboard.Visible = false;
            this.btnDashboard.Click += new System.EventHandler(this.btnSettingsCompanies_Click);
            // 
            // btnSettings
            // 
            this.btnSettings.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnSettings.Appearance.BorderColor = System.Drawing.Color.Transparent;
            this.btnSettings.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnSettings.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnSettings.Appearance.Options.UseBackColor = true;
            this.btnSettings.Appearance.Options.UseBorderColor = true;
            this.btnSettings.Appearance.Options.UseFont = true;
            this.btnSettings.Appearance.Options.UseForeColor = true;
            this.btnSettings.Appearance.Options.UseTextOptions = true;
            this.btnSettings.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnSettings.AppearanceDisabled.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(15)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnSettings.AppearanceDisabled.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnSettings.AppearanceDisabled.ForeColor = System.Drawing.Color.White;
            this.btnSettings.AppearanceDisabled.Options.UseBackColor = true;
            this.btnSettings.AppearanceDisabled.Options.UseFont = true;
            this.btnSettings.AppearanceDisabled.Options.UseForeColor = true;
            this.btnSettings.AppearanceDisabled.Options.UseTextOptions = true;
            this.btnSettings.AppearanceDisabled.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnSettings.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnSettings.AppearanceHovered.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnSettings.AppearanceHovered.Options.UseBackColor = true;
            this.btnSettings.AppearanceHovered.Options.UseFont = true;
            this.btnSettings.AppearanceHovered.Options.UseTextOptions = true;
            this.btnSettings.AppearanceHovered.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnSettings.AppearancePressed.BackColor = System.Drawing.Color.Transparent;
            this.btnSettings.AppearancePressed.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnSettings.AppearancePressed.Options.UseBackColor = true;
            this.btnSettings.AppearancePressed.Options.UseFont = true;
            this.btnSettings.AppearancePressed.Options.UseTextOptions = true;
            this.btnSettings.AppearancePressed.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnSettings.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnSettings.ImageOptions.SvgImage = global::SyveZa.BatchFlow4.Interface.Properties.Resources.settings_filled_white;
            this.btnSettings.ImageOptions.SvgImageSize = new System.Drawing.Size(35, 35);
            this.btnSettings.Location = new System.Drawing.Point(0, 937);
            this.btnSettings.Margin = new System.Windows.Forms.Padding(0);
            this.btnSettings.MaximumSize = new System.Drawing.Size(375, 0);
            this.btnSettings.MinimumSize = new System.Drawing.Size(375, 0);
            this.btnSettings.Name = "btnSettings";
            this.btnSettings.Padding = new System.Windows.Forms.Padding(20, 21, 20, 21);
            this.btnSettings.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            this.btnSettings.Size = new System.Drawing.Size(375, 81);
            this.btnSettings.StyleController = this.layoutControl1;
            this.btnSettings.TabIndex = 8;
            this.btnSettings.Text = " Indstillinger";
            this.btnSettings.Visible = false;
            this.btnSettings.Click += new System.EventHandler(this.btnSettings_Click);
            // 
            // btnCompanies
            // 
            this.btnCompanies.Appearance.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnCompanies.Appearance.BorderColor = System.Drawing.Color.Transparent;
            this.btnCompanies.Appearance.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnCompanies.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnCompanies.Appearance.Options.UseBackColor = true;
            this.btnCompanies.Appearance.Options.UseBorderColor = true;
            this.btnCompanies.Appearance.Options.UseFont = true;
            this.btnCompanies.Appearance.Options.UseForeColor = true;
            this.btnCompanies.Appearance.Options.UseTextOptions = true;
            this.btnCompanies.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnCompanies.AppearanceDisabled.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(15)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnCompanies.AppearanceDisabled.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnCompanies.AppearanceDisabled.ForeColor = System.Drawing.Color.White;
            this.btnCompanies.AppearanceDisabled.Options.UseBackColor = true;
            this.btnCompanies.AppearanceDisabled.Options.UseFont = true;
            this.btnCompanies.AppearanceDisabled.Options.UseForeColor = true;
            this.btnCompanies.AppearanceDisabled.Options.UseTextOptions = true;
            this.btnCompanies.AppearanceDisabled.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnCompanies.AppearanceHovered.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(35)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btnCompanies.AppearanceHovered.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnCompanies.AppearanceHovered.ForeColor = System.Drawing.Color.White;
            this.btnCompanies.AppearanceHovered.Options.UseBackColor = true;
            this.btnCompanies.AppearanceHovered.Options.UseFont = true;
            this.btnCompanies.AppearanceHovered.Options.UseForeColor = true;
            this.btnCompanies.AppearanceHovered.Options.UseTextOptions = true;
            this.btnCompanies.AppearanceHovered.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnCompanies.AppearancePressed.BackColor = System.Drawing.Color.Transparent;
            this.btnCompanies.AppearancePressed.Font = new System.Drawing.Font("Segoe UI Light", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnCompanies.AppearancePressed.ForeColor = System.Drawing.Color.White;
            this.btnCompanies.AppearancePressed.Options.UseBackColor = true;
            this.btnCompanies.AppearancePressed.Options.UseFont = true;
            this.btnCompanies.AppearancePressed.Options.UseForeColor = true;
            this.btnCompanies.AppearancePressed.Options.UseTextOptions = true;
            this.btnCompanies.AppearancePressed.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near;
            this.btnCompanies.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnCompanies.ImageOptions.SvgImage = global::SyveZa.BatchFlow4.Interface.Properties.Resources.organization_filled_white1;
            this.btnCompanies.ImageOptions.SvgImageSize = new System.Drawing.Size(35, 35);
            this.btnCompanies.Location = new System.Drawing.Point(0, 81);
            this.btnCompanies.Margin = new System.Windows.Forms.Padding(0);
            this.btnCompanies.MaximumSize = new System.Drawing.Size(375, 0);
            this.btnCompanies.Name = "btnCompanies";
            this.btnCompanies.Padding = new System.Windows.Forms.Padding(20, 21, 20, 21);
            this.btnCompanies.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
            this.btnCompanies.Size = new System.Drawing.Size(375, 81);
            this.btnCompanies.StyleController = this.layoutControl1;
            this.btnCompanies.TabIndex = 7;
            this.btnCompanies.Text = " Selskaber";
            this.btnCompanies.Click += new System.EventHandler(this.btnCompanies_Click);
            // 
            // layoutControl3
            // 
            this.layoutControl3.AllowCustomization = false;
            this.layoutControl3.Controls.Add(this.tablePanel1);
            this.layoutControl3.Location = new System.Drawing.Point(375, 0);
            this.layoutControl3.Margin = new System.Windows.Forms.Padding(0);
            this.layoutControl3.Name = "layoutControl3";
            this.layoutControl3.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(1270, 435, 650, 400);
            this.layoutControl3.Root = this.layoutControlGroup4;
            this.layoutControl3.Size = new System.Drawing.Size(1485, 1018);
            this.layoutControl3.TabIndex = 6;
            this.layoutControl3.Text = "layoutControl3";
            // 
            // tablePanel1
            // 
            this.tablePanel1.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.tablePanel1.Appearance.Options.UseBackColor = true;
            this.tablePanel1.AutoScroll = true;
            this.tablePanel1.Scroll += new DevExpress.XtraEditors.XtraScrollEventHandler(this.tablePanel1_Scroll);
            this.tablePanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tablePanel1.Columns.AddRange(new DevExpress.Utils.Layout.TablePanelColumn[] {
            new DevExpress.Utils.Layout.TablePanelColumn(DevExpress.Utils.Layout.TablePanelEntityStyle.Absolute, 0F)});
            this.tablePanel1.Location = new System.Drawing.Point(10, 12);
            this.tablePanel1.Margin = new System.Windows.Forms.Padding(0);
            this.tablePanel1.Name = "tablePanel1";
            this.tablePanel1.Rows.AddRange(new DevExpress.Utils.Layout.TablePanelRow[] {
            new DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.Absolute, 26F)});
            this.tablePanel1.Size = new System.Drawing.Size(1465, 996);
            this.tablePanel1.TabIndex = 9;
            // 
            // layoutControlGroup4
            // 
            this.layoutControlGroup4.AllowCustomizeChildren = false;
            this.layoutControlGroup4.AppearanceGroup.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(85)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.layoutControlGroup4.AppearanceGroup.Options.UseBackColor = true;
            this.layoutControlGroup4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup4.GroupBordersVisible = false;
            this.layoutControlGroup4.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItem5});
            this.layoutControlGroup4.Name = "Root";
            this.layoutControlGroup4.Size = new System.Drawing.Size(1485, 1018);
            this.layoutControlGroup4.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 0, 2, 0);
            this.layoutControlGroup4.TextVisible = false;
            // 
            // layoutControlItem5
            // 
            this.layoutControlItem5.Control = this.tablePanel1;
            this.layoutControlItem5.Location = new System.Drawing.Point(0, 0);
            this.layoutControlItem5.Name = "layoutControlItem5";
            this.layoutControlItem5.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlItem5.Size = new System.Drawing.Size(1465, 996);
            this.layoutControlItem5.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem5.TextVisible = false;
            // 
            // layoutControlGroup1
            // 
            this.layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup1.GroupBordersVisible = false;
            this.layoutControlGroup1.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutContent,
            this.emptySpaceItem1,
            this.layoutCompanies,
            this.layoutSettings,
            this.simpleSeparator1,
            this.layoutDashboard,
            this.layoutSettingsUsers,
            this.layoutBackButton});
            this.layoutControlGroup1.Name = "Root";
            this.layoutControlGroup1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlGroup1.Size = new System.Drawing.Size(1860, 1018);
            this.layoutControlGroup1.TextVisible = false;
            // 
            // layoutContent
            // 
            this.layoutContent.Control = this.layoutControl3;
            this.layoutContent.Location = new System.Drawing.Point(375, 0);
            this.layoutContent.Name = "layoutContent";
            this.layoutContent.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutContent.Size = new System.Drawing.Size(1485, 1018);
            this.layoutContent.TextSize = new System.Drawing.Size(0, 0);
            this.layoutContent.TextVisible = false;
            // 
            // emptySpaceItem1
            // 
            this.emptySpaceItem1.AllowHotTrack = false;
            this.emptySpaceItem1.Location = new System.Drawing.Point(0, 324);
            this.emptySpaceItem1.Name = "emptySpaceItem1";
            this.emptySpaceItem1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.emptySpaceItem1.Size = new System.Drawing.Size(375, 612);
            this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
            // 
            // layoutCompanies
            // 
            this.layoutCompanies.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.layoutCompanies.AppearanceItemCaption.Options.UseForeColor = true;
            this.layoutCompanies.Control = this.btnCompanies;
            this.layoutCompanies.Location = new System.Drawing.Point(0, 81);
            this.layoutCompanies.MaxSize = new System.Drawing.Size(375, 81);
            this.layoutCompanies.MinSize = new System.Drawing.Size(375, 81);
            this.layoutCompanies.Name = "layoutCompanies";
            this.layoutCompanies.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutCompanies.Size = new System.Drawing.Size(375, 81);
            this.layoutCompanies.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutCompanies.TextSize = new System.Drawing.Size(0, 0);
            this.layoutCompanies.TextVisible = false;
            // 
            // layoutSettings
            // 
            this.layoutSettings.AppearanceItemCaption.ForeColor = System.Drawing.Color.White;
            this.layoutSettings.AppearanceItemCaption.Options.UseForeColor = true;
            this.layoutSettings.Control = this.btnSettings;
            this.layoutSettings.Location = new System.Drawing.Point(0, 937);
            this.layoutSettings.Name = "layoutSettings";
            this.layoutSettings.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutSettings.Size = new System.Drawing.Size(375, 81);
            this.layoutSettings.TextSize = new System.Drawing.Size(0, 0);
            this.layoutSettings.TextVisible = false;
            // 
            // simpleSeparator1
            // 
            this.simpleSeparator1.AllowHotTrack = false;
            this.simpleSeparator1.AppearanceItemCaption.BackColor = System.Drawing.Color.Silver;
            this.simpleSeparator1.AppearanceItemCaption.Options.UseBackColor = true;
            this.simpleSeparator1.Location = new System.Drawing.Point(0, 936);
            this.simpleSeparator1.Name = "simpleSeparator1";
            this.simpleSeparator1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.simpleSeparator1.Size = new System.Drawing.Size(375, 1);
            // 
            // layoutDashboard
            // 
            this.layoutDashboard.Control = this.btnDashboard;
            this.layoutDashboard.CustomizationFormText = "layoutDashboard";
            this.layoutDashboard.Location = new System.Drawing.Point(0, 162);
            this.layoutDashboard.MaxSize = new System.Drawing.Size(0, 81);
            this.layoutDashboard.MinSize = new System.Drawing.Size(375, 81);
            this.layoutDashboard.Name = "layoutDashboard";
            this.layoutDashboard.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutDashboard.Size = new System.Drawing.Size(375, 81);
            this.layoutDashboard.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutDashboard.TextSize = new System.Drawing.Size(0, 0);
            this.layoutDashboard.TextVisible = false;
            // 
            // layoutSettingsUsers
            // 
            this.layoutSettingsUsers.Control = this.btnSettingsUsers;
            this.layoutSettingsUsers.Location = new System.Drawing.Point(0, 243);
            this.layoutSettingsUsers.MaxSize = new System.Drawing.Size(0, 81);
            this.layoutSettingsUsers.MinSize = new System.Drawing.Size(375, 81);
            this.layoutSettingsUsers.Name = "layoutSettingsUsers";
            this.layoutSettingsUsers.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutSettingsUsers.Size = new System.Drawing.Size(375, 81);
            this.layoutSettingsUsers.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutSettingsUsers.TextSize = new System.Drawing.Size(0, 0);
            this.layoutSettingsUsers.TextVisible = false;
            this.layoutSettingsUsers.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            // 
            // layoutBackButton
            // 
            this.layoutBackButton.Control = this.btnGoBack;
            this.layoutBackButton.CustomizationFormText = "layoutBackButton";
            this.layoutBackButton.Location = new System.Drawing.Point(0, 0);
            this.layoutBackButton.Name = "layoutBackButton";
            this.layoutBackButton.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutBackButton.Size = new System.Drawing.Size(375, 81);
            this.layoutBackButton.TextSize = new System.Drawing.Size(0, 0);
            this.layoutBackButton.TextVisible = false;
            this.layoutBackButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            // 
            // layoutControlGroup2
            // 
            this.layoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup2.GroupBordersVisible = false;
            this.layoutControlGroup2.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItem4});
            this.layoutControlGroup2.Name = "Root";
            this.layoutControlGroup2.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlGroup2.Size = new System.Drawing.Size(1860, 1018);
            this.layoutControlGroup2.TextVisible = false;
            // 
            // layoutControlItem4
            // 
            this.layoutControlItem4.Control = this.layoutControl1;
            this.layoutControlItem4.Location = new System.Drawing.Point(0, 0);
            this.layoutControlItem4.Name = "layoutControlItem4";
            this.layoutControlItem4.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlItem4.Size = new System.Drawing.Size(1860, 1018);
            this.layoutControlItem4.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem4.TextVisible = false;
            // 
            // Root
            // 
            this.Root.AllowCustomizeChildren = false;
            this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.Root.GroupBordersVisible = false;
            this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItem2,
            this.layoutControlItem1});
            this.Root.Name = "Root";
            this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.Root.Size = new System.Drawing.Size(1860, 1068);
            this.Root.TextVisible = false;
            // 
            // layoutControlItem2
            // 
            this.layoutControlItem2.Control = this.contentWindow;
            this.layoutControlItem2.Location = new System.Drawing.Point(0, 50);
            this.layoutControlItem2.Name = "layoutControlItem2";
            this.layoutControlItem2.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlItem2.Size = new System.Drawing.Size(1860, 1018);
            this.layoutControlItem2.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem2.TextVisible = false;
            // 
            // txtFilter
            // 
            this.txtFilter.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.txtFilter.Location = new System.Drawing.Point(1655, 79);
            this.txtFilter.Name = "txtFilter";
            this.txtFilter.Properties.Appearance.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtFilter.Properties.Appearance.Options.UseFont = true;
            this.txtFilter.Size = new System.Drawing.Size(205, 28);
            this.txtFilter.TabIndex = 1;
            this.txtFilter.Visible = false;
            this.txtFilter.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtFilter_KeyDown);
            // 
            // navBarGroup2
            // 
            this.navBarGroup2.Caption = "navBarGroup2";
            this.navBarGroup2.Expanded = true;
            this.navBarGroup2.ItemLinks.AddRange(new DevExpress.XtraNavBar.NavBarItemLink[] {
            new DevExpress.XtraNavBar.NavBarItemLink(this.navBarItem1),
            new DevExpress.XtraNavBar.NavBarItemLink(this.navBarItem2)});
            this.navBarGroup2.Name = "navBarGroup2";
            // 
            // navBarItem1
            // 
            this.navBarItem1.Caption = "navBarItem1";
            this.navBarItem1.Name = "navBarItem1";
            // 
            // navBarItem2
            // 
            this.navBarItem2.Caption = "navBarItem2";
            this.navBarItem2.Name = "navBarItem2";
            // 
            // navBarGroup1
            // 
            this.navBarGroup1.Caption = "navBarGroup1";
            this.navBarGroup1.Expanded = true;
            this.navBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer;
            this.navBarGroup1.Name = "navBarGroup1";
            // 
            // layoutControlGroup3
            // 
            this.layoutControlGroup3.Location = new System.Drawing.Point(0, 317);
            this.layoutControlGroup3.Name = "layoutControlGroup3";
            this.layoutControlGroup3.Size = new System.Drawing.Size(1162, 353);
            // 
            // layoutControlItem12
            // 
            this.layoutControlItem12.Location = new System.Drawing.Point(0, 0);
            this.layoutControlItem12.Name = "layoutControlItem12";
            this.layoutControlItem12.Size = new System.Drawing.Size(892, 639);
            this.layoutControlItem12.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem12.TextVisible = false;
            // 
            // ribbonPage1
            // 
            this.ribbonPage1.Name = "ribbonPage1";
            this.ribbonPage1.Text = "ribbonPage1";
            // 
            // ribbonPageCategory1
            // 
            this.ribbonPageCategory1.Name = "ribbonPageCategory1";
            this.ribbonPageCategory1.Pages.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPage[] {
            this.ribbonPage1});
            this.ribbonPageCategory1.Text = "ribbonPageCategory1";
            // 
            // alertControl1
            // 
            this.alertControl1.AllowHtmlText = true;
            this.alertControl1.AppearanceCaption.Font = new System.Drawing.Font("Segoe UI", 11.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.alertControl1.AppearanceCaption.Options.UseFont = true;
            this.alertControl1.AppearanceCaption.Options.UseTextOptions = true;
            this.alertControl1.AppearanceCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap;
            this.alertControl1.AppearanceHotTrackedText.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            this.alertControl1.AppearanceHotTrackedText.Options.UseForeColor = true;
            this.alertControl1.AppearanceText.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.alertControl1.AppearanceText.Options.UseFont = true;
            this.alertControl1.AutoHeight = true;
            this.alertControl1.AlertClick += new DevExpress.XtraBars.Alerter.AlertClickEventHandler(this.alertControl1_AlertClick);
            this.alertControl1.BeforeFormShow += new DevExpress.XtraBars.Alerter.AlertFormEventHandler(this.alertControl1_BeforeFormShow);
            this.alertControl1.FormLoad += new DevExpress.XtraBars.Alerter.AlertFormLoadEventHandler(this.alertControl1_FormLoad);
            this.alertControl1.FormClosing += new DevExpress.XtraBars.Alerter.AlertFormClosingEventHandler(this.alertControl1_FormClosing);
            // 
            // topBarControl1
            // 
            this.topBarControl1.Location = new System.Drawing.Point(0, 0);
            this.topBarControl1.Margin = new System.Windows.Forms.Padding(0);
            this.topBarControl1.MaximumSize = new System.Drawing.Size(0, 50);
            this.topBarControl1.Name = "topBarControl1";
            this.topBarControl1.Size = new System.Drawing.Size(1860, 50);
            this.topBarControl1.TabIndex = 1;
            // 
            // layoutControlItem1
            // 
            this.layoutControlItem1.AppearanceItemCaption.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(97)))), ((int)(((byte)(124)))));
            this.layoutControlItem1.AppearanceItemCaption.Options.UseBackColor = true;
            this.layoutControlItem1.Control = this.topBarControl1;
            this.layoutControlItem1.Location = new System.Drawing.Point(0, 0);
            this.layoutControlItem1.MaxSize = new System.Drawing.Size(0, 50);
            this.layoutControlItem1.MinSize = new System.Drawing.Size(156, 39);
            this.layoutControlItem1.Name = "layoutControlItem1";
            this.layoutControlItem1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.layoutControlItem1.Size = new System.Drawing.Size(1860, 50);
            this.layoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutControlItem1.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem1.TextVisible = false;
            // 
            // companyItem2
            // 
            this.companyItem2.Name = "companyItem2";
            this.companyItem2.Serial = null;
            // 
            // companyItem1
            // 
            this.companyItem1.Name = "companyItem1";
            this.companyItem1.Serial = null;
            // 
            // CompanySelectionForm
            // 
            this.Appearance.Options.UseFont = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Stretch;
            this.BackgroundImageStore = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImageStore")));
            this.ClientSize = new System.Drawing.Size(1860, 1068);
            this.Controls.Add(this.txtFilter);
            this.Controls.Add(this.mainWindow);
            this.DoubleBuffered = true;
            this.IconOptions.Image = global::SyveZa.BatchFlow4.Interface.Properties.Resources.FL2;
            this.KeyPreview = true;
            this.Margin = new System.Windows.Forms.Padding(4, 5, 4, 5);
            this.Name = "CompanySelectionForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "BatchFlow (4.4.X.X)";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.CompanySelectionForm_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.CompanySelectionForm_FormClosed);
            this.Load += new System.EventHandler(this.CompanySelectionForm_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.CompanySelectionForm_KeyDown);
            this.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.CompanySelectionForm_PreviewKeyDown);
            this.Resize += new System.EventHandler(this.CompanySelectionForm_Resize);
            ((System.ComponentModel.ISupportInitialize)(this.mainWindow)).EndInit();
            this.mainWindow.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.contentWindow)).EndInit();
            this.contentWindow.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl3)).EndInit();
            this.layoutControl3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.tablePanel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutContent)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutCompanies)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutSettings)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.simpleSeparator1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutDashboard)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutSettingsUsers)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutBackButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFilter.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem12)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        /// <summary>
        /// Root layout holding the top bar and all content. It is hidden while a master control
        /// fills the form, and showBackgroundBlur snapshots it.
        /// </summary>
        private DevExpress.XtraLayout.LayoutControl mainWindow;
        private DevExpress.XtraLayout.LayoutControlGroup Root;
        private DevExpress.XtraLayout.LayoutControl contentWindow;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup2;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem2;
        private DevExpress.XtraNavBar.NavBarGroup navBarGroup1;
        private DevExpress.XtraNavBar.NavBarGroup navBarGroup2;
        private DevExpress.XtraNavBar.NavBarItem navBarItem1;
        private DevExpress.XtraNavBar.NavBarItem navBarItem2;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup3;
        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem4;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
        private SyveZa.BatchFlow4.Interface.Controls.CompanyItem companyItem2;
        private SyveZa.BatchFlow4.Interface.Controls.CompanyItem companyItem1;
        /// <summary>
        /// Companies navigation button; with btnSettingsUsers and btnDashboard it forms the set
        /// that setActiveNavigationButton toggles.
        /// </summary>
        private DevExpress.XtraEditors.SimpleButton btnCompanies;
        private DevExpress.XtraLayout.LayoutControlItem layoutCompanies;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem12;
        /// <summary>
        /// The constructor shows this button only to admins of at least one company.
        /// </summary>
        private DevExpress.XtraEditors.SimpleButton btnSettings;
        private DevExpress.XtraLayout.LayoutControlItem layoutSettings;
        private DevExpress.XtraLayout.LayoutControl layoutControl3;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup4;
        private DevExpress.XtraLayout.LayoutControlItem layoutContent;
        private DevExpress.XtraLayout.SimpleSeparator simpleSeparator1;
        private DevExpress.XtraEditors.SimpleButton btnSettingsUsers;
        private DevExpress.XtraEditors.SimpleButton btnDashboard;
        private DevExpress.XtraLayout.LayoutControlItem layoutDashboard;
        private DevExpress.XtraLayout.LayoutControlItem layoutSettingsUsers;
        private DevExpress.XtraEditors.SimpleButton btnGoBack;
        private DevExpress.XtraLayout.LayoutControlItem layoutBackButton;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonPage1;
        private DevExpress.XtraBars.Ribbon.RibbonPageCategory ribbonPageCategory1;
        /// <summary>
        /// Single-column host for the current page's controls. clearTablePanelControls and
        /// addTablePanelControl manage its rows.
        /// </summary>
        private DevExpress.Utils.Layout.TablePanel tablePanel1;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem5;
        /// <summary>
        /// Top bar raising the profile, logout, message history and impersonation events handled
        /// above.
        /// </summary>
        private SyveZa.BatchFlow4.Interface.Controls.TopBarControl topBarControl1;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
        /// <summary>
        /// Company filter box, hidden until Ctrl+F.
        /// </summary>
        private DevExpress.XtraEditors.TextEdit txtFilter;
        /// <summary>
        /// Wait form shown by OpenWaitingForm and closed by CloseWaitingForm.
        /// </summary>
        private DevExpress.XtraSplashScreen.SplashScreenManager splashScreenManager1;
        /// <summary>
        /// Alert host whose handlers position, pin and report each alert.
        /// </summary>
        private DevExpress.XtraBars.Alerter.AlertControl alertControl1;
    }
}
