/*
 * Initialize takes the payment item ids and a starting date; OK stores the picked date on each
 * item and writes a FieldChanged history event for each with the old and new dates.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Windows.Forms;
using Syveza;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.NovemberFirst.Forms
{
    /// <summary>
    /// Sets a new payment date on the selected payments. Each change is written to the item's
    /// history the way ctrlPayments records a payment.
    /// </summary>
    public class frmChangePaymentDate : HostForm
    {
        private readonly DateTimePicker _paymentDate = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 300, Height = 30 };
        private List<Guid> _items = new List<Guid>();

        public frmChangePaymentDate()
        {
            Host(_paymentDate, "PAYMENT_EDIT_PAYMENTDATE");
            AddButton("CANCEL", DialogResult.Cancel);
            AddButton("OK", DialogResult.OK, (sender, e) => SavePaymentDate());
        }

        public void Initialize(List<Guid> items, DateTime paymentDate)
        {
            _items = items;
            // DateTimePicker throws if the date lies outside its MinDate to MaxDate range.
            _paymentDate.Value = paymentDate;
        }

        private void SavePaymentDate()
        {
            Session session = SharedSession.Session;
            // .Date drops the time of day, so the stored value and the history text both use the
            // picked day only.
            DateTime newDate = _paymentDate.Value.Date;
            foreach (Guid itemId in _items)
            {
                DataRow itemRow = session.Invoices.GetItemRowById(itemId);
                // Read before the update so the history shows the previous value; anything that is
                // not a DateTime, such as DBNull, shows as empty.
                string oldDate = itemRow["PaymentDate"] is DateTime d ? d.ToShortDateString() : string.Empty;
                session.Invoices.UpdateItemDaymentDate(itemId, newDate);
                // The text reads: translated caption, colon, the old date in quotes, an arrow, the
                // new date in quotes, and a full stop, with dates in the current culture's short
                // format.
                session.Flow.AddHistoryEvent(itemId, HistoryEvent.FieldChanged,
                    string.Format(CultureInfo.CurrentCulture, "{0}: \"{1}\" → \"{2}\".",
                    session.Translate.GetColumnText("STANDARD", "PaymentDate", "PaymentDate"), oldDate, newDate.ToShortDateString()));
            }
        }
    }
}
