/*
 * A control that lists items whose FlowStatus is 14, 15 or 16 in a read-only grid and offers
 * toolbar actions on the selected rows. Every action works from the Guids in the hidden "id"
 * column, and each ends by calling RefreshData, which rebinds the grid and enables or disables the
 * action buttons. Cancelling and changing the date run on the UI thread. The execute action runs
 * on a separate thread that stamps each item's payment date with the current time and logs the
 * change. Meanwhile a timer cycles the progress bar, and all UI updates are sent back through
 * BeginInvoke.
 */
using static Syveza.Invoices;
using SyveZa.BatchFlow4.Controls.NovemberFirst.Forms;
using System;
using System.Data;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Collections.Generic;
using Infragistics.Win.UltraWinGrid;
using System.Globalization;
using Syveza;
using SyveZa.BatchFlow4.Controls.Properties;

namespace SyveZa.BatchFlow4.Controls.NovemberFirst.Controls
{
    using static Syveza.SharedSession;
    public partial class ctrlPayments : UserControl
    {
        /// <summary>
        /// Builds a new list from the grid's current selection on every read, so two reads can
        /// differ if the user changes the selection between them; Guid.Parse throws if an "id" cell
        /// does not hold Guid text.
        /// </summary>
        public List<Guid> SelectedItems
        {
            get
            {
                List<Guid> selectedItems = new List<Guid>();

                foreach (UltraGridRow item in Grid_Payments.Selected.Rows)
                    selectedItems.Add(Guid.Parse(item.GetCellValue("id").ToString()));

                return selectedItems;
            }
        }
        #region Constructor
        /// <summary>
        /// Captions are set before data loads, and RefreshData runs here, so Session must already
        /// be usable when the control is constructed.
        /// </summary>
        public ctrlPayments()
        {
            InitializeComponent();
            SetCaptions();
            RefreshData();
        }
        #endregion

        #region SetCaptions()
        /// <summary>
        /// Replaces the designer's placeholder button texts with translated ones; the refresh
        /// button uses a key shared with other screens.
        /// </summary>
        private void SetCaptions()
        {
            btnCancelSelected.Text = Session.Translate.GetText("PAYMENT_CANCEL_SELECTED");
            btnChangePaymentDate.Text = Session.Translate.GetText("PAYMENT_EDIT_PAYMENTDATE");
            btnExecuteSelected.Text = Session.Translate.GetText("PAYMENT_PAY_SELECTED");
            btnRefresh.Text = Session.Translate.GetText("REFRESH");
        }
        #endregion

        #region Grid Event(s)
        /// <summary>
        /// Reapplies the hidden id column, the translated headers and the amount formatting on
        /// every paint, so they hold even after the grid rebinds to a new DataTable.
        /// </summary>
        private void Grid_Payments_Paint(object sender, PaintEventArgs e)
        {
            Grid_Payments.DisplayLayout.Bands[0].Columns["id"].Hidden = true;
            Grid_Payments.DisplayLayout.Bands[0].Columns["DocId"].Header.Caption = Session.Translate.GetText("ID");
            Grid_Payments.DisplayLayout.Bands[0].Columns["InvoiceNo"].Header.Caption = Session.Translate.GetText("INVOICENO");
            Grid_Payments.DisplayLayout.Bands[0].Columns["KreditorNo"].Header.Caption = Session.Translate.GetText("TEMPLATE_CREDNO");
            Grid_Payments.DisplayLayout.Bands[0].Columns["Kreditor"].Header.Caption = Session.Translate.GetText("TEMPLATE_CREDNAME");
            Grid_Payments.DisplayLayout.Bands[0].Columns["Forfalds_Dato"].Header.Caption = Session.Translate.GetText("DUE");
            Grid_Payments.DisplayLayout.Bands[0].Columns["PaymentDate"].Header.Caption = Session.Translate.GetText("PAYMENT_DATE");

            Grid_Payments.DisplayLayout.Bands[0].Columns["Belob"].Header.Caption = Session.Translate.GetText("AMOUNT");
            // "N" is the standard numeric format with group separators, so 1234.5 shows as
            // 1,234.50 under en-US culture.
            Grid_Payments.DisplayLayout.Bands[0].Columns["Belob"].Format = "N";
            Grid_Payments.DisplayLayout.Bands[0].Columns["Belob"].CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right;

            Grid_Payments.DisplayLayout.Bands[0].Columns["CurrencyCode"].Header.Caption = Session.Translate.GetText("CURRENCY");
        }

        #endregion

        #region Grid_Payments_InitializeLayout(object sender, InitializeLayoutEventArgs e)
        private void Grid_Payments_InitializeLayout(object sender, InitializeLayoutEventArgs e)
        {

        }
        #endregion

        #region SortGrid()
        private void SortGrid()
        {
            // Puts the PaymentDate column's indicator in the same newest-first order the query
            // already returns, replacing the designer's ascending sort on Kreditor.
            Grid_Payments.DisplayLayout.Bands[0].Columns["PaymentDate"].SortIndicator = SortIndicator.Descending;
        }

        #endregion

        #region Button Event(s)

        #region BtnExecuteSelected_Click(object sender, EventArgs e)
        /// <summary>
        /// The designer leaves this button hidden; when shown, the prompt states how many rows are
        /// selected before anything runs.
        /// </summary>
        private void BtnExecuteSelected_Click(object sender, EventArgs e)
        {
            string account = Session.Configuration.GetKeyValue("NovemberFirst_Account");
            if (MessageBox.Show(string.Format("{0} {1} {2}", Session.Translate.GetText("PAYMENTS_START_INSTANT"), SelectedItems.Count, Session.Translate.GetText("PAYMENTS")),
                Session.Translate.GetText("PAYMENTS_APPROVE_SELECTED"), MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) == DialogResult.OK)
            {
                progressBar1.Visible = true;
                lblProgress.Visible = true;
                // The timer only animates the bar; it is not tied to how many items have been
                // processed.
                timer1.Start();

                // The selection is taken here, on the UI thread; the worker pays exactly these items.
                List<Guid> selectedItems = SelectedItems;
                // A new Thread is a foreground thread by default, so it keeps the process alive
                // until every item is handled.
                Thread t = new Thread(() => ctrlPayments_BackgroundThread(selectedItems));
                t.Start();
            }
        }
        #endregion

        #region BtnChangePaymentDate_Click(object sender, EventArgs e)
        private void BtnChangePaymentDate_Click(object sender, EventArgs e)
        {
            // The dialog receives the selected ids and the current time as its starting date; the
            // grid is reloaded only if the dialog returns OK.
            frmChangePaymentDate changePaymentDateForm = new frmChangePaymentDate();
            changePaymentDateForm.Initialize(SelectedItems, DateTime.Now);
            if (changePaymentDateForm.ShowDialog() == DialogResult.OK)
                RefreshData();
        }
        #endregion

        #region BtnCancelSelected_Click(object sender, EventArgs e)
        private void BtnCancelSelected_Click(object sender, EventArgs e)
        {
            if (MessageBox.Show(string.Format("{0} {1} {2}", Session.Translate.GetText("PAYMENT_CANCEL_SELECTED"), SelectedItems.Count, Session.Translate.GetText("PAYMENTS")), 
                Session.Translate.GetText("PAYMENT_CANCEL_SELECTED"), MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) == DialogResult.OK)
            {
                try
                {
                    foreach (Guid itemId in SelectedItems)
                    {
                        // The remote payment is deleted before the local status and history are
                        // written; if this call throws, the loop stops, this item and the remaining
                        // ones are left untouched, but the list is still reloaded.
                        Session.ApiClient.DeletePayment(itemId);

                        // The old status is read before it is overwritten, so the history entry
                        // records the previous value and FlowAccepted as the new one.
                        DataRow itemRow = Session.Invoices.GetItemRowById(itemId);
                        object oldStatus = itemRow["FlowStatus"];

                        Session.Flow.SetItemPaymentFlowStatus(itemId, FlowStatus.FlowAccepted);
                        Session.Flow.AddHistoryEvent(itemId, HistoryEvent.FieldChanged, 
                            string.Format(CultureInfo.CurrentCulture, "{0}: \"{1}\" → \"{2}\".", Session.Translate.GetColumnText("STANDARD", "FlowStatus", "FlowStatus"), oldStatus.ToString(), FlowStatus.FlowAccepted.ToString()));
                    }
                }
                catch (Exception ex)
                {
                    // The report text is prefixed with the full method path so the source of the
                    // failure can be identified.
                    Session.Exceptions.Report("SyveZa.BatchFlow4.Controls.NovemberFirst.Controls.ctrlPayments.BtnCancelSelected_Click():" + ex.Message, ex);
                }

                RefreshData();
            }
        }
        #endregion

        #region RefreshData()
        private void RefreshData()
        {
            try
            {
                // Only statuses 14, 15 and 16 are listed; the selected column names must match the
                // column keys defined in the designer band.
                DataSet ds = Session.Invoices.GetListByQuery("SELECT id, DocId, InvoiceNo, KreditorNo, Kreditor," +
                                                                                        "Forfalds_Dato, PaymentDate, Belob, CurrencyCode " +
                                                                                        "FROM Items " +
                                                                                        "WHERE FlowStatus in ( 14,15,16) " +
                                                                                        "ORDER BY PaymentDate desc");
                // The table is bound before the row check, so an empty result still replaces the
                // old rows with none.
                Grid_Payments.DataSource = ds.Tables[0];
                // With rows present, the buttons are enabled and the first row is selected, so the
                // actions have a target right away; with none, they are disabled so no action can
                // run on an empty selection.
                if ((ds != null) && (ds.Tables[0] != null) && (ds.Tables[0].Rows.Count > 0))
                {
                    SetButtonState(true);
                    SortGrid();
                    if (Grid_Payments.Rows.Any())
                        Grid_Payments.Rows.First().Selected = true;
                }
                else
                    SetButtonState(false);
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report("SyveZa.BatchFlow4.Controls.NovemberFirst.Controls.ctrlPayments.RefreshData():" + ex.Message, ex);
            }
        }
        #endregion

        #region BtnRefresh_Click(object sender, EventArgs e)
        private void BtnRefresh_Click(object sender, EventArgs e)
        {
            RefreshData();
        }

        #endregion

        #region SetButtonState(bool enabledState)
        /// <summary>
        /// The refresh button is deliberately left out, so reloading stays possible when the list
        /// is empty.
        /// </summary>
        private void SetButtonState(bool enabledState)
        {
            btnCancelSelected.Enabled       = enabledState;
            btnChangePaymentDate.Enabled    = enabledState;
            btnExecuteSelected.Enabled      = enabledState;
        }
        #endregion

        #endregion

        #region BackgroundThread
        /// <summary>
        /// progressCounter starts at 1 so the label reads item 1 of N before that item is
        /// processed, and it advances only on success; with three items where the second fails, the
        /// label shows 1, 2, 2. The lambda captures the variable itself, so a queued label update
        /// may show a later value than when it was posted.
        /// </summary>
        private void ctrlPayments_BackgroundThread(List<Guid> selectedItems)
        {
            StringBuilder paymentErrors = new StringBuilder();
            int progressCounter = 1;

            // The customer lookup runs once before the loop and outside any try, so its failure is
            // not collected into paymentErrors.
            Syveza.CustomerInformation customerInformation = new Syveza.CustomerInformation(ref Session);
            string countryCode = customerInformation.GetCustomerAddress(Session.Invoices.CurrentDatabase.CustomerId).CountryCode;

            // Runs off the UI thread, so it works on the ids selected when the run started and
            // never reads the grid; selecting other rows meanwhile changes neither items nor count.
            foreach (Guid itemId in selectedItems)
            {
                // The row is fetched outside the try because the catch needs its DocId to name the
                // failed item.
                DataRow itemRow = Session.Invoices.GetItemRowById(itemId);
                try
                {
                    this.lblProgress.BeginInvoke(new Action(delegate ()
                    {
                        // The translated template gets the running counter as {0} and the total
                        // count as {1}.
                        this.lblProgress.Text = string.Format(string.Format(Session.Translate.GetText("PAYMENT_PROGRESS_UPDATE"), progressCounter, selectedItems.Count));
                    }));                  

                    // A DBNull payment date becomes null, and the history entry then shows an
                    // empty old value.
                    DateTime? PaymentDate = itemRow["PaymentDate"].GetType() == typeof(DBNull) ? null : (DateTime?)itemRow["PaymentDate"];

                    Session.Invoices.UpdateItemDaymentDate(itemId, DateTime.Now);
                    Session.Flow.AddHistoryEvent(itemId, HistoryEvent.FieldChanged,
                        string.Format(CultureInfo.CurrentCulture, "{0}: \"{1}\" → \"{2}\".",
                        Session.Translate.GetColumnText("STANDARD", "PaymentDate", "PaymentDate"),
                        PaymentDate.HasValue ? PaymentDate.Value.ToShortDateString() : string.Empty, 
                        DateTime.Now.ToShortDateString()));

                    progressCounter++;
                }
                catch (Exception e)
                {
                    string errMsg = e.Message;
                    // Keeps the text from the first "Response" onward and strips literal \n
                    // sequences, backslashes and braces; Failed. Response: {\"error\":\"x\"}
                    // becomes Response: "error":"x".
                    if (errMsg.Contains("Response"))
                        errMsg = e.Message.Substring(e.Message.IndexOf("Response")).Replace("\\n", string.Empty).Replace("\\", string.Empty).Replace("{", string.Empty).Replace("}", string.Empty);

                    // The translated error template gets the item's DocId as {0} and the cleaned
                    // message as {1}; one line is added per failed item.
                    paymentErrors.AppendLine(string.Format(Session.Translate.GetText("PAYMENT_N1_ERROR"), itemRow["DocId"], errMsg));
                }
            }

            timer1.Stop();
            // Hiding and resetting the progress UI and reloading the grid are queued to the UI
            // thread, and the worker does not wait for them.
            this.progressBar1.BeginInvoke(new Action(delegate()
            {
                this.progressBar1.Visible = false;
                this.lblProgress.Visible = false;
                this.progressBar1.Value = 0;
                RefreshData();
            }));

            // The summary is shown only if at least one item failed, and it is displayed from the
            // worker thread rather than the control's thread.
            if (paymentErrors.Length > 0)
                MessageBox.Show(paymentErrors.ToString(), Session.Translate.GetText("PAYMENTS_APPROVE_SELECTED"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        public delegate void InvokeDelegate();
        #endregion
        /// <summary>
        /// The bar advances one step per tick and wraps at 100, the default Maximum; at the default
        /// 100 ms interval, one full sweep takes about 10 seconds.
        /// </summary>
        private void Timer1_Tick(object sender, EventArgs e)
        {
            progressBar1.Increment(1);
            if (progressBar1.Value == 100)
                progressBar1.Value = 0;
        }
    }
}
