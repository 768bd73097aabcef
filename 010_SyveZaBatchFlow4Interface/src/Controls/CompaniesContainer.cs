/*
 * Shows a titled group of companies as a templated list in which each row carries context buttons
 * for favorites, quick access, up to five document-count folders, a count editor and an
 * unpaid-invoice marker, and turns clicks on them into events for the host. The host sets
 * companyName and companyLists, then calls initialize, which binds the list and subscribes single
 * clicks. CustomizeContextItem sets up each row's buttons as they render, pulling counts and
 * payment data from Session.ApiClient through per-serial caches held in fields. Single clicks are
 * delayed and checked against context button clicks through shared queue fields, and the
 * right-click menu hands its company from Opening to ItemClicked through _selectedCustomer.
 */
using DevExpress.Utils;
using DevExpress.Utils.Layout;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.ViewInfo;
using Syveza.BFOnline.Library.DTO;
using static Syveza.SharedSession;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using System.Windows.Threading;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public partial class CompaniesContainer : UserControl
    {
        /// <summary>
        /// Caption for the group; initialize copies it into lblCompanyName at call time, so later
        /// changes are not shown.
        /// </summary>
        public string companyName { get; set; }
        /// <summary>
        /// Pixel height worked out by initialize from the control height and the number of
        /// companies.
        /// </summary>
        public int imageListSize { get; set; }
        /// <summary>
        /// Middle link of the binding chain companiesSource -&gt; bs -&gt; companyLists that
        /// initialize sets up.
        /// </summary>
        public BindingSource bs = new BindingSource();
        /// <summary>
        /// Companies shown in the list, in display order; the handlers index it directly with the
        /// list box's item index, so its order must match the rows. It is a plain List, so items
        /// added after binding raise no change notice to the BindingSource.
        /// </summary>
        public List<CustomerInfo> companyLists = new List<CustomerInfo>();
        public List<UserFolderCountAction> folderCountActions;
        /// <summary>
        /// Set by a context button click so that the single click delayed by MouseClick does not
        /// also open the company; ExecuteQueue clears it again.
        /// </summary>
        private bool handleContextFirst = false;
        /// <summary>
        /// Row index of the last single click waiting for ExecuteQueue; -1 means nothing to open.
        /// </summary>
        private int companyIndexQueue;
        /// <summary>
        /// Sender of the queued click, passed on to handleCompanyClicked so it matches what a
        /// double-click reports.
        /// </summary>
        private object senderQueue;

        /// <summary>
        /// Document counts fetched so far, matched on view name and serial number;
        /// ClearDocumentCounts empties it so counts are fetched again.
        /// </summary>
        private List<DocumentCount> _cachedCounts = new List<DocumentCount>();
        /// <summary>
        /// Per-serial answer from ShowMissingPaymentInfoToUser, asked once per serial for the life
        /// of the control; ClearMissingPaymentInfo does not reset it.
        /// </summary>
        private Dictionary<string, bool> _showMissingPaymentToUsers = new Dictionary<string, bool>();
        /// <summary>
        /// Per-serial missing payment info, null results included, so a serial is asked about at
        /// most once until ClearMissingPaymentInfo replaces the dictionary.
        /// </summary>
        private Dictionary<string, MissingPaymentInfo> _paymentInfos = new Dictionary<string, MissingPaymentInfo>();

        /// <summary>
        /// When true, CustomizeContextItem does nothing, so every row keeps the button setup from
        /// the designer.
        /// </summary>
        private bool _hideFavorites;
        /// <summary>
        /// Company whose row was selected when the context menu opened; ItemClicked acts on it and
        /// then resets it to null.
        /// </summary>
        private CustomerInfo _selectedCustomer;

        /// <summary>
        /// Raised to open a company: by a single or double click on a row, and by the folder count
        /// and unpaid-invoice buttons with a view name and invoice filter.
        /// </summary>
        public event EventHandler<CompanyClickedEventArgs> handleCompanyClicked;
        /// <summary>
        /// Raised when the context menu's enable item is chosen; the control itself makes no API
        /// call for enabling.
        /// </summary>
        public event EventHandler<CompanyClickedEventArgs> handleCompanyQuickAccessClicked;
        /// <summary>
        /// Raised by the edit and add count buttons so the host can open the folder count editor.
        /// </summary>
        public event EventHandler<CompanyClickedEventArgs> handleEditActionCountsClicked;

        public CompaniesContainer(bool hideFavorites = false)
        {
            InitializeComponent();
            _hideFavorites = hideFavorites;
        }

        /// <summary>
        /// Ensure you only call this once all required properties are set 
        /// </summary>
        public void initialize()
        {
            // Copies the caption now, which is why companyName must be set before this call.
            lblCompanyName.Text = companyName;
            // Links the designer's companiesSource, already the list box's DataSource, to bs,
            // which then points at companyLists, so the rows show companyLists through the
            // DisplayName and ImageMember template fields.
            companiesSource.DataSource = bs;
            bs.DataSource = companyLists;
            imageListSize = (imageListBoxControl1.ItemHeight * companyLists.Count) + lblCompanyName.Height;
            // Control height plus one ItemHeight per company after the first. With Height 110,
            // ItemHeight 56 and 3 companies it is 110 + 2 * 56 = 222; with 0 companies it is 110 -
            // 56 = 54.
            imageListSize = Height + ((companyLists.Count - 1) * imageListBoxControl1.ItemHeight);
            // Single clicks are subscribed here, not in the designer, so they only start working
            // once initialize has run.
            imageListBoxControl1.MouseClick += imageListBoxControl1_MouseClick;

            ctxOpenAutomaticallyToolStripMenuItem.Text = Session.Translate.GetText("BATCHWEB_LBL_QUICKACCESS_ENABLE");
            ctxDisableOpenAutomaticallyToolStripMenuItem.Text = Session.Translate.GetText("BATCHWEB_LBL_QUICKACCESS_DISABLE");
        }

        private void ImageListBoxControl1_CustomizeItem(Object sender, CustomizeTemplatedItemEventArgs e)
        {
        }
        /// <summary>
        /// Also ensure the border colors are correct here
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void imageListBoxControl1_DrawItem(object sender, ListBoxDrawItemEventArgs e)
        {
            // Lets the list box draw the templated item first, then outlines its bounds in silver
            // so adjacent rows are visibly separated.
            e.DefaultDraw();
            e.Graphics.DrawRectangle(Pens.Silver, e.Bounds);
        }

        private void imageListBoxControl1_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            ImageListBoxControl imageListBoxControl = sender as ImageListBoxControl;
            // IndexFromPoint returns -1 when the point is below the last row or on no item, and
            // then nothing is raised.
            int index = imageListBoxControl.IndexFromPoint(e.Location);
            // The double-click opens the company itself, so the click its first press queued is
            // dropped; within the queue's 100 ms it would open the company a second time.
            companyIndexQueue = -1;
            
            if (index != -1)
            {
                if (companyLists[index] != null)
                {
                    handleCompanyClicked?.Invoke(sender, new CompanyClickedEventArgs() { customerInfo = companyLists[index] });
                }
            }
        }

        private void imageListBoxControl1_MouseClick(object sender, MouseEventArgs e)
        {
            // Right clicks only open the context menu and must not queue a company open.
            if (e.Button == MouseButtons.Right)
            {
                return;
            }

            ImageListBoxControl imageListBoxControl = sender as ImageListBoxControl;
            // -1 is stored as is when the click misses every row; ExecuteQueue then opens nothing.
            int index = imageListBoxControl.IndexFromPoint(e.Location);

            companyIndexQueue = index;
            senderQueue = sender;
            // The click is acted on 100 ms later, on the UI thread, so a context button click on
            // the same item can first set handleContextFirst and stop the company from also being
            // opened. Control.Invoke runs ExecuteQueue back on the UI thread, where the controls
            // and the queued fields are used (a WPF Dispatcher is not pumped by the WinForms loop).
            Task task1 = new Task(() =>
            {
                System.Threading.Thread.Sleep(100);
                this.Invoke((MethodInvoker)ExecuteQueue);
            });
            task1.Start();
        }

        private void imageListBoxControl1_ContextButtonClick(object sender, ContextItemClickEventArgs e)
        {
            // Clicks on a button with no bound row do nothing, and handleContextFirst stays false,
            // so a queued single click still opens the company.
            if (e.DataItem != null)
            {
                // Set before dispatching so the single click delayed by MouseClick on the same row
                // is dropped in ExecuteQueue.
                handleContextFirst = true;
                CustomerInfo customerInfo = e.DataItem as CustomerInfo;

                // Names are compared in upper case, so each case matches a designer button name
                // such as favoriteContextButton regardless of letter case.
                switch (e.Item.Name.ToUpper())
                {
                    case "FAVORITECONTEXTBUTTON":
                        handleFavoriteButtonIsClicked(customerInfo);
                        break;
                    case "QUICKACCESSCONTEXTBUTTON":
                        disableQuickAccess(customerInfo);
                        break;
                    case "EDITCOUNTSBUTTON":
                    case "ADDCOUNTCONTEXTBUTTON":
                        handleOpenCountEditor(customerInfo);
                        break;
                    case "FIRSTCOUNTBUTTON":
                    case "SECONDCOUNTBUTTON":
                    case "THIRDCOUNTBUTTON":
                    case "FOURTHCOUNTBUTTON":
                    case "FIFTHCOUNTBUTTON":
                        handleOpenCustomerOnFolder(customerInfo, e.Item);
                        break;
                    case "MISSINGPAYMENTBUTTON":
                        // The invoice filter is turned on only when the customer has a non-empty
                        // invoice list; otherwise the company opens with the same view name but
                        // unfiltered.
                        if(customerInfo.MissingPayInfo != null && customerInfo.MissingPayInfo.InvoiceStringList != null && customerInfo.MissingPayInfo.InvoiceStringList.Length > 0) 
                            handleOpenCustomerOnFolder(customerInfo, e.Item, true);
                        else
                            handleOpenCustomerOnFolder(customerInfo, e.Item, false);
                        break;
                }
            }
        }

        /// <summary>
        /// Opens the company on the view stored in the button's Tag, which
        /// handleDocumentCountContextButton fills with the count's ViewName; an empty string when
        /// no Tag is set.
        /// </summary>
        private void handleOpenCustomerOnFolder(CustomerInfo customer, ContextItem item)
        {
            handleCompanyClicked?.Invoke(this, new CompanyClickedEventArgs() { customerInfo = customer , viewNameToOpen = item.Tag?.ToString() ?? "", ShowOnlyMissingPaymentInvoices = false} );
        }

        /// <summary>
        /// Same as the overload above, but passes the invoice filter through to the host; a null
        /// Tag also gives an empty view name.
        /// </summary>
        private void handleOpenCustomerOnFolder(CustomerInfo customer, ContextItem item, bool showOnlyMissingPaymentInvoices)
        {
            string viewNameToOpen = "";
            if (item.Tag != null)
                viewNameToOpen = item.Tag.ToString();

            handleCompanyClicked?.Invoke(this, new CompanyClickedEventArgs() { customerInfo = customer, viewNameToOpen = viewNameToOpen, ShowOnlyMissingPaymentInvoices = showOnlyMissingPaymentInvoices });
        }

        private void handleOpenCountEditor(CustomerInfo customer)
        {
            handleEditActionCountsClicked?.Invoke(this, new CompanyClickedEventArgs() { customerInfo = customer });
        }

        /// <summary>
        /// Sends the inverted QuickAccess flag to the API; on success the local flag is cleared, on
        /// failure the generic error dialog is shown and the flag is left alone.
        /// </summary>
        private void disableQuickAccess(CustomerInfo customer)
        {
            if (!Session.ApiClient.SetCustomerQuickAccess(customer.Id, !customer.QuickAccess))
                ShowGenericError();
            else
                customer.QuickAccess = false;
        }

        private void handleQuickAccessButtonIsClicked(CustomerInfo customer)
        {
            handleCompanyQuickAccessClicked?.Invoke(this, new CompanyClickedEventArgs() { customerInfo = customer });
        }

        /// <summary>
        /// The local favorite flag is inverted only when the API reports success, so the star shown
        /// on the next render follows the server's answer.
        /// </summary>
        private void handleFavoriteButtonIsClicked(CustomerInfo customer)
        {
            if (Session.ApiClient.SetCustomerFavorite(customer.Id, !customer.isFavorite))
                customer.isFavorite = !customer.isFavorite;
            else
                ShowGenericError();
        }

        private void ShowGenericError()
        {
            // The dialog is shown through the enclosing CompanySelectionForm found via
            // DialogControl.GetHeaderWindowControl; without one the error passes silently.
            var parentForm = DialogControl.GetHeaderWindowControl(this.Parent, typeof(CompanySelectionForm));
            if(parentForm != null)
            {
                var cpForm = parentForm as CompanySelectionForm;
                cpForm.OpenDialog(Session.Translate.GetText("ERROR"), Session.Translate.GetText("SOMETHING_WENT_WRONG"), null, null);
            }
        }

        private void imageListBoxControl1_MouseLeave(object sender, EventArgs e)
        {
            // With no selection mode outside the list no row stays highlighted; MouseEnter turns
            // single selection back on, which the context menu's SelectedIndex lookup depends on.
            imageListBoxControl1.SelectionMode = SelectionMode.None;
        }

        private void imageListBoxControl1_MouseEnter(object sender, EventArgs e)
        {
            imageListBoxControl1.SelectionMode = SelectionMode.One;
        }

        private void imageListBoxControl1_MouseWheel(object sender, MouseEventArgs e)
        {
            // Scrolling is passed to the enclosing TablePanel, so the whole page of company groups
            // moves instead of this list.
            TablePanel tablePanel = DialogControl.GetHeaderWindowControl<TablePanel>(this.Parent, typeof(TablePanel));
            CompanySelectionForm companySelectionForm = DialogControl.GetHeaderWindowControl<CompanySelectionForm>(this.Parent, typeof(CompanySelectionForm));

            if (tablePanel != null)
            {
                // The panel moves by the wheel delta itself. Example: Delta 120 and Value 300 with
                // Minimum 0 gives 300 - 120 = 180; from Value 50 the result would be -70, so the
                // value is set to Minimum instead.
                int movePixelBy = e.Delta;

                if (e.Delta > 0)
                {
                    if (tablePanel.VerticalScroll.Value - movePixelBy >= tablePanel.VerticalScroll.Minimum)
                    {
                        tablePanel.VerticalScroll.Value -= movePixelBy;
                    }
                    else
                        tablePanel.VerticalScroll.Value = tablePanel.VerticalScroll.Minimum;
                }
                else
                {
                    // A downward turn has a negative delta, so subtracting it scrolls down.
                    // Example: Delta -120 and Value 300 gives 420 when that is within Maximum;
                    // beyond it the value is set to Maximum.
                    if (tablePanel.VerticalScroll.Value - movePixelBy <= tablePanel.VerticalScroll.Maximum)
                    {
                        tablePanel.VerticalScroll.Value -= movePixelBy;
                    }
                    else
                        tablePanel.VerticalScroll.Value = tablePanel.VerticalScroll.Maximum;
                }

                if (companySelectionForm != null)
                {
                    // The form's own wheel handler also runs, but only when the TablePanel was
                    // found too.
                    companySelectionForm.TablePanel1_MouseWheel(sender, e);
                }
            }
            
            ((HandledMouseEventArgs)e).Handled = true;
        }

        /// <summary>
        /// Maps the number of count actions to the button the unpaid-invoice marker sits under.
        /// Example: 3 actions gives thirdCountButton; null, 0 or more than 5 actions gives
        /// addCountContextButton.
        /// </summary>
        private string getAnchorElement(CustomerInfo customer)
        {
            if(customer.countActions != null && customer.countActions.Count > 0)
            {
                switch (customer.countActions.Count)
                {
                    case 1:
                        return "firstCountButton";
                    case 2:
                        return "secondCountButton";
                    case 3:
                        return "thirdCountButton";
                    case 4:
                        return "fourthCountButton";
                    case 5:
                        return "fifthCountButton";
                }
            }

            return "addCountContextButton";
        }

        /// <summary>
        /// This method, triggers just before the context items in the image list box control are rendered
        /// It's main purpose is to flip on and off the visibility for each of the context buttons for each CustomerInfo object
        /// That is bound to the image list box control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private async void imageListBoxControl1_CustomizeContextItem(object sender, ListBoxControlContextButtonCustomizeEventArgs e)
        {
            // Runs once per context button per row as the list renders, so every change here
            // applies to the customer in e.Item.
            if(_hideFavorites == false)
            {
                SimpleContextButton context = e.ContextItem as SimpleContextButton;
                CustomerInfo customer = e.Item as CustomerInfo;

                switch (context.Name)
                {
                    case "favoriteContextButton":
                        // The filled star image is only set for favorites; non-favorites keep
                        // whatever image the button already has.
                        if (customer != null && customer.isFavorite)
                            context.ImageOptionsCollection.ItemNormal.SvgImage = Properties.Resources.star_filled; 
                        break;
                    case "quickAccessContextButton":
                        // The quick access button is shown only for customers with QuickAccess on,
                        // which the designer's Hidden default matches.
                        if (customer != null && customer.QuickAccess)
                            context.Visibility = ContextItemVisibility.Visible;
                        else
                            context.Visibility = ContextItemVisibility.Hidden;
                        break;
                    case "missingPaymentButton":
                        // The per-serial check is cached in _showMissingPaymentToUsers, so the API
                        // is asked once per serial even though this runs on every render.
                        if(ShowUserMissingPaymentInfo(customer.Serial))
                        {
                            if (customer != null)
                            {
                                string anchorElm = getAnchorElement(customer);

                                // Looks in the list box's button collection for the button named
                                // by getAnchorElement whose Visibility is Visible.
                                context.AnchorElement = imageListBoxControl1.ContextButtons
                                    .Where(x => x.Name.Contains(anchorElm) && x.Visibility == ContextItemVisibility.Visible)
                                    .FirstOrDefault();

                                // Falls back to the add count button when no named button was
                                // found or the customer has no count actions.
                                if (context.AnchorElement == null || customer.countActions == null || customer.countActions.Count == 0)
                                    context.AnchorElement = imageListBoxControl1.ContextButtons
                                        .Where(x => x.Name == "addCountContextButton" && x.Visibility == ContextItemVisibility.Visible)
                                        .FirstOrDefault();

                                context.AnchorAlignment = AnchorAlignment.Bottom;
                                context.AnchorIndent = 25;
                                context.Padding = new Padding(5, 0, 5, 0);
                                context.AllowHtmlText = DefaultBoolean.True;
                                context.Caption = "<p style='border: 3px; border-style:solid; border-color:#A2195B; padding: 1em;'>" + Session.Translate.GetText("UNPAID_INVOICE") + "</p>";
                                // Fetched through the per-serial cache; a null result hides the
                                // marker for this row.
                                customer.MissingPayInfo = MissingPaymentInfo_Get(customer.Serial);
                                
                                if (customer.MissingPayInfo != null)
                                {
                                    context.Visibility = ContextItemVisibility.Visible;

                                    // A non-empty invoice list gets a filled, enabled button whose
                                    // click opens the filtered invoice view; an empty list only
                                    // gets colored text and border with a different tooltip.
                                    if (customer.MissingPayInfo.InvoiceStringList != null && customer.MissingPayInfo.InvoiceStringList.Length != 0)
                                    {
                                        context.Enabled = true;
                                        context.ToolTip = Session.Translate.GetText("UNPAID_INVOICE_SHOW_TOOLTIP") ?? "";
                                        context.AppearanceNormal.BackColor = ColorTranslator.FromHtml("#A2195B");
                                        context.AppearanceNormal.ForeColor = Color.White;
                                        context.AppearanceHover.BackColor = ColorTranslator.FromHtml("#A2195B");
                                        context.AppearanceHover.ForeColor = Color.Black;
                                        context.AppearanceHover.Options.UseBackColor = true;
                                        context.AppearanceNormal.Options.UseBackColor = true;
                                        context.AppearanceNormal.Options.UseForeColor = true;
                                        context.AppearanceHover.Options.UseForeColor = true;
                                        context.AppearanceHover.Options.UseBorderColor = true;
                                        context.AppearanceNormal.Options.UseBorderColor = true;
                                    }
                                    else
                                    {
                                        context.ToolTip = Session.Translate.GetText("UNPAID_INVOICE_TOOLTIP") ?? "";
                                        context.AppearanceNormal.ForeColor = ColorTranslator.FromHtml("#A2195B");
                                        context.AppearanceNormal.Options.UseForeColor = true;
                                        context.AppearanceNormal.BorderColor = ColorTranslator.FromHtml("#A2195B");
                                        context.AppearanceNormal.Options.UseBorderColor = true;
                                    }
                                }
                                else
                                    context.Visibility = ContextItemVisibility.Hidden;
                            }
                            else
                                context.Visibility = ContextItemVisibility.Hidden;
                        }
                        else
                            context.Visibility = ContextItemVisibility.Hidden;
                        break; 
                }

                // Non-empty count actions hide the add button, show the edit button above the
                // first count button and show one count button per action. Example: 2 actions
                // shows first and second, hides third to fifth.
                if (customer != null && customer.countActions != null && customer.countActions.Count > 0)
                {
                    switch (context.Name)
                    {
                        case "addCountContextButton":
                            context.Visibility = ContextItemVisibility.Hidden;
                            break;
                        case "editCountsButton":
                            context.Visibility = ContextItemVisibility.Auto;
                            context.AnchorElement = imageListBoxControl1.ContextButtons.Where(x => x.Name == "firstCountButton").FirstOrDefault();
                            context.AnchorAlignment = AnchorAlignment.Top;
                            context.AnchorIndent = 5;
                            context.ToolTip = Session.Translate.GetText("EDIT_VISIBLE_FOLDERS");
                            break;
                        case "firstCountButton":
                            if (customer.countActions.Count >= 1)
                            {
                                // The first count button is anchored to the favorite button 80
                                // pixels in; each later one is anchored to the previous count
                                // button with the default indent of 3, forming a chain.
                                handleDocumentCountContextButton(context, customer.countActions[0], customer, "favoriteContextButton", 80);
                            }
                            else
                                context.Visibility = ContextItemVisibility.Hidden;
                            break;
                        case "secondCountButton":
                            if (customer.countActions.Count >= 2)
                            {
                                handleDocumentCountContextButton(context, customer.countActions[1], customer, "firstCountButton");
                            }
                            else
                                context.Visibility = ContextItemVisibility.Hidden;
                            break;
                        case "thirdCountButton":
                            if (customer.countActions.Count >= 3)
                            {
                                handleDocumentCountContextButton(context, customer.countActions[2], customer, "secondCountButton");
                            }
                            else
                                context.Visibility = ContextItemVisibility.Hidden;
                            break;
                        case "fourthCountButton":
                            if (customer.countActions.Count >= 4)
                            {
                                handleDocumentCountContextButton(context, customer.countActions[3], customer, "thirdCountButton");
                            }
                            else
                                context.Visibility = ContextItemVisibility.Hidden;
                            break;
                        case "fifthCountButton":
                            if (customer.countActions.Count >= 5)
                            {
                                handleDocumentCountContextButton(context, customer.countActions[4], customer, "fourthCountButton");
                            }
                            else
                                context.Visibility = ContextItemVisibility.Hidden;
                            break;
                    }
                }
                else
                {
                    // With no count actions only the add button is shown, and the edit and all
                    // five count buttons are hidden.
                    switch (context.Name)
                    {
                        case "addCountContextButton":
                            context.Visibility = ContextItemVisibility.Visible;
                            context.ToolTip = Session.Translate.GetText("EDIT_VISIBLE_FOLDERS");
                            break;
                        case "editCountsButton":
                        case "firstCountButton":
                        case "secondCountButton":
                        case "thirdCountButton":
                        case "fourthCountButton":
                        case "fifthCountButton":
                            context.Visibility = ContextItemVisibility.Hidden;
                            break;
                    }
                }
            }
        }

        private async void handleDocumentCountContextButton(SimpleContextButton context, UserFolderCountAction userFolderCountAction, CustomerInfo customer, string anchorElement, int indent = 3)
        {
            // The setup is run through Invoke, so it happens on the UI thread, where the context
            // button is owned.
            this.Invoke(new MethodInvoker(async delegate ()
            {
                context.Visibility = ContextItemVisibility.Visible;
                context.AnchorElement = imageListBoxControl1.ContextButtons.Where(x => x.Name == anchorElement).FirstOrDefault();
                context.AnchorAlignment = AnchorAlignment.Bottom;
                context.AnchorIndent = indent;
                context.Padding = new Padding(15, 0, 15, 5);

                //Creates a instance of actionColor
                string hexColor = userFolderCountAction.Color;
                // The action's Color is read as an HTML color string such as a hex value and
                // becomes the button's background.
                Color actionColor = ColorTranslator.FromHtml(hexColor);
                context.AppearanceNormal.BackColor = actionColor;

                // Awaited on the UI thread; the count may come from the cache or from the API.
                DocumentCount count = await getDocumentCountsForCompany(userFolderCountAction, customer);

                // With no matching count the caption stays as it was, so a new button keeps the
                // designer's "0" and its Tag stays unset.
                if (count != null)
                {
                    context.Caption = count.Count.ToString();
                    context.ToolTip = Session.Translate.GetText("DOCUMENT_COUNT_IN") + " " + Session.Invoices.ParseValues(count.Label);
                    context.Tag = count.ViewName;
                }
            }));
        }

        /// <summary>
        /// Contains no await, so the API call runs on the calling thread and the returned task is
        /// already complete. A cache miss fetches every count for the customer's Id at once, so the
        /// next count button of the same customer is served from the cache. If the response holds
        /// no entry for this action, the lookup misses again on the next render and fetches again.
        /// </summary>
        private async Task<DocumentCount> getDocumentCountsForCompany(UserFolderCountAction customerCountAction, CustomerInfo customerInfo)
        {
            //Checks to see if a previous API call has been made
            if (!_cachedCounts.Where(cc => cc.ViewName == customerCountAction.Action && cc.SerialNumber == customerInfo.Serial).Any())
            {
                //Sends an API request to the server to receive the counts all in one list. Reduce Load request times
                List<DocumentCount> counts = Session.ApiClient.GetDocumentCountsForCompany(customerInfo.Id);
                
                //Counts are not null or empty
                if (counts != null && counts.Any())
                {
                    //add to private list to cached counts
                    _cachedCounts.AddRange(counts);
                }
            }

            // Returns null when neither the cache nor the fresh fetch has a count for this view
            // and serial.
            return _cachedCounts.Where(cc => cc.ViewName == customerCountAction.Action && cc.SerialNumber == customerInfo.Serial).FirstOrDefault();
        }

        public void ClearMissingPaymentInfo()
        {
            // A new dictionary drops every cached payment answer, and Refresh redraws the list so
            // CustomizeContextItem fetches them again.
            _paymentInfos = new Dictionary<string, MissingPaymentInfo>();
            imageListBoxControl1.Refresh();
        }

        public void ClearDocumentCounts()
        {
            // Only the cache is reset; fresh counts are fetched when the rows next render their
            // count buttons.
            _cachedCounts = new List<DocumentCount>();
        }

        public void updateContextVisibility()
        {
            // BeginUpdate and EndUpdate with no change in between send an update for the quick
            // access button so its visibility can be worked out again per row.
            foreach (ContextItem contextButton in imageListBoxControl1.ContextButtons.Where(x => x.Name.ToLower() == "quickaccesscontextbutton").ToList())
            {
                contextButton.BeginUpdate();
                contextButton.EndUpdate();
            }
        }

        private void ExecuteQueue()
        {
            // -1 means the click hit no item, or a double-click opened the company. handleContextFirst
            // is true when a context button took the click, so the company is not opened a second time.
            if (companyIndexQueue != -1 && handleContextFirst == false)
            {
                // companyIndexQueue is a row index of companyLists, as read in MouseClick.
                if (companyLists[companyIndexQueue] != null)
                {
                    handleCompanyClicked?.Invoke(senderQueue, new CompanyClickedEventArgs() { customerInfo = companyLists[companyIndexQueue] });
                }
            }
            // All queue fields are reset whether or not a company was opened, so each click is
            // handled at most once and the next starts clean.
            companyIndexQueue = -1;
            handleContextFirst = false;
            senderQueue = null;
        }

        private void contextMenuStrip1_Opening(object sender, CancelEventArgs e)
        {
            ContextMenuStrip contextMenuStrip = sender as ContextMenuStrip;

            // Opening without a source control, for example from the keyboard, leaves the menu
            // items and _selectedCustomer unchanged.
            if (contextMenuStrip.SourceControl == null)
                return;

            ImageListBoxControl imageListBoxControl = contextMenuStrip.SourceControl as ImageListBoxControl;
            // SelectedIndex is used, not the mouse position, so the menu applies to the row the
            // list has selected; selection is only possible while the mouse is over the list.
            int index = imageListBoxControl.SelectedIndex;

            if (index != -1)
            {
                if (companyLists[index] != null)
                {
                    CustomerInfo customerInfo = companyLists[index];
                    _selectedCustomer = customerInfo;

                    // Only one of the two items is shown: disable for customers with QuickAccess
                    // on, enable otherwise.
                    if (customerInfo.QuickAccess)
                    {
                        ctxOpenAutomaticallyToolStripMenuItem.Visible = false;
                        ctxDisableOpenAutomaticallyToolStripMenuItem.Visible = true;
                    }
                    else
                    {
                        ctxOpenAutomaticallyToolStripMenuItem.Visible = true;
                        ctxDisableOpenAutomaticallyToolStripMenuItem.Visible = false;
                    }
                }
            }
        }

        private void contextMenuStrip1_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            ContextMenuStrip contextMenuStrip = sender as ContextMenuStrip;
            ToolStripItem item = e.ClickedItem;
            ImageListBoxControl imageListBoxControl = contextMenuStrip.SourceControl as ImageListBoxControl;
            // The quick access button is wrapped in BeginUpdate and EndUpdate around the change so
            // its per-row visibility is reworked afterwards.
            ContextItem contextItem = imageListBoxControl.ContextButtons.Where(x => x.Name.ToLower() == "quickAccessContextButton".ToLower()).FirstOrDefault();

            CustomerInfo customerInfo = _selectedCustomer;
            // Without a company stored by Opening, the click does nothing.
            if (customerInfo == null)
                return;

            contextItem.BeginUpdate();
            switch (item.Name)
            {
                case "ctxOpenAutomaticallyToolStripMenuItem":
                    handleQuickAccessButtonIsClicked(customerInfo);
                    break;

                case "ctxDisableOpenAutomaticallyToolStripMenuItem":
                    disableQuickAccess(customerInfo);
                    break;
            }

            // Cleared so a later click without a fresh Opening cannot act on this company.
            _selectedCustomer = null;
            contextItem.EndUpdate();
        }

        private bool ShowUserMissingPaymentInfo(string serial)
        {
            // The first call per serial asks the API and stores the answer; later calls return the
            // stored answer for the life of the control.
            if (_showMissingPaymentToUsers.ContainsKey(serial))
                return _showMissingPaymentToUsers[serial];
            else
            {
                var showMissingPaymentInfoToUser = Session.ApiClient.ShowMissingPaymentInfoToUser(serial);
                _showMissingPaymentToUsers.Add(serial, showMissingPaymentInfoToUser);
                return showMissingPaymentInfoToUser;
            }
        }

        private MissingPaymentInfo MissingPaymentInfo_Get(string serial)
        {
            // A stored entry, null included, is returned without another API call, so a serial
            // with no payment info is not asked about again until ClearMissingPaymentInfo.
            if (_paymentInfos.ContainsKey(serial))
                return _paymentInfos[serial];
            else
            {
                var paymentInfo = Session.ApiClient.MissingPaymentInfo_GetBySerial(serial);
                _paymentInfos.Add(serial, paymentInfo);
                return paymentInfo;
            }
        }
    }
}
