/*
 * Holds one customer's missing-payment state: an optional date, invoice numbers and flags.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Syveza.BFOnline.Library.DTO
{
    public class MissingPaymentInfo
    {
        private bool _invoicesLoaded = false;
        
        public Guid CustomerId { get; set; }
        public string Serial { get; set; }
        public DateTime? MissingPaymentDate { get; set; }
        public bool? SetNull { get; set; }
        public List<long> Invoices{ get; set; }
        public bool InvoicesLoaded { get { return _invoicesLoaded; } set { _invoicesLoaded = value; } }
        
        /// <summary>
        /// Joins the invoice numbers with commas, e.g. 101 and 205 give "101,205"; an empty list
        /// gives an empty string.
        /// </summary>
        public string InvoiceStringList { get { return string.Join(",", Invoices); } }
        
        /// <summary>
        /// Compares dates only, so a date of today counts as reached at any time today; a missing
        /// date returns false.
        /// </summary>
        public bool PaymentDateReached()
        {
            if (!MissingPaymentDate.HasValue) return false;
            if (MissingPaymentDate.Value.Date <= DateTime.Today.Date) return true;
            return false;
        }

        public bool ShowOnlyMissingPaymentInvoices { get; set; }
    }
}
