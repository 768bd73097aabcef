/*
 * Holds one row of a creditor report, keyed by id and customer_id. It has oio and pdf counts, the
 * creditor's cvr and name, the latest dates, a should_send_oio flag and a reporting period.
 */
using System;

namespace Syveza.BFOnline.Library.DTO.Reports
{
    public class ReportCreditorAnalysis
    {
        public Guid id { get; set; }
        public Guid customer_id { get; set; }

        public int oio_amount { get; set; }
        public int pdf_amount { get; set; }

        public string creditor_cvr { get; set; }
        public string creditor_name { get; set; }

        /// <summary>
        /// Nullable dates stay null when unset, unlike the plain DateTime fields in the other
        /// report types.
        /// </summary>
        public DateTime? latest_invoice_date { get; set; }
        public DateTime? latest_oio { get; set; }
        public DateTime? latest_pdf { get; set; }

        public bool should_send_oio { get; set; }

        public DateTime? start_period { get; set; }
        public DateTime? end_period { get; set; }
        public DateTime? created { get; set; }
    }
}
