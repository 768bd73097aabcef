/*
 * Holds one document usage report row for a customer_id. It counts document kinds such as
 * invoices, expense and mileage, with separate attachment counts per kind, over a start_period to
 * end_period range.
 */
using System;

namespace Syveza.BFOnline.Library.DTO.Reports
{
    public class ReportDocumentUsage
    {
        public Guid id { get; set; }

        public Guid customer_id { get; set; }

        public int invoices { get; set; }
        public int expense { get; set; }
        public int mileage { get; set; }
        public int pleo { get; set; }
        public int split { get; set; }
        public int intercompany { get; set; }
        public int moved { get; set; }
        public int oio_attachments { get; set; }
        public int ubl_uts { get; set; }
        public int user_attachments { get; set; }
        public int travel_attachments { get; set; }
        public int mileage_attachments { get; set; }
        public int pleo_attachments { get; set; }
        public int merged_attachments { get; set; }

        /// <summary>
        /// These dates are not nullable, so an unset value reads as DateTime.MinValue rather than
        /// null.
        /// </summary>
        public DateTime start_period { get; set; }
        public DateTime end_period { get; set; }
        public DateTime created { get; set; }
    }
}
