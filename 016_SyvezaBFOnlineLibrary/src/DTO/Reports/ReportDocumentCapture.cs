/*
 * Holds one document capture report row for a customer_id. Voucher and voucher line counts are
 * split by with and without validation, alongside per-channel amounts and a Date.
 */
using System;

namespace Syveza.BFOnline.Library.DTO.Reports
{
    public class ReportDocumentCapture
    {
        public Guid customer_id { get; set; }

        public int PaperFlowID { get; set; }
        public string Name { get; set; }
        /// <summary>
        /// Date is not nullable, so an unset value reads as DateTime.MinValue.
        /// </summary>
        public DateTime Date { get; set; }
        public int VoucherLines_WithValidation { get; set; }
        public int VoucherLines_WithoutValidation { get; set; }
        public int Vouchers_WithValidation { get; set; }
        public int Vouchers_WithoutValidation { get; set; }
        public int OIO_Amount { get; set; }
        public int Peppol_Amount { get; set; }
        public int UTS_Amount { get; set; }
        public int TwoFactor_Amount { get; set; }
    }
}
