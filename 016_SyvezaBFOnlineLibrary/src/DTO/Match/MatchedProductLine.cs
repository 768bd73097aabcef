/*
 * Holds one product line with its invoice, purchase order, goods receipt and creditor numbers,
 * quantities, prices, discounts and taxes. Four flags record which comparisons succeeded, and
 * CalculateMatchCertainty turns them into a score from 0 to 100. GetDiscountAmount and
 * GetTotalDiscountedAmount derive discount values from either a fixed DiscountAmount or a
 * percentage Discount.
 */
using Newtonsoft.Json;
using System;
using System.Runtime.Serialization;
using System.Threading.Tasks;

namespace Syveza.BFOnline.Library.DTO.Match
{
    public class MatchedProductLine
    {
        public Guid Id { get; set; }
        public Guid ItemId { get; set; }
        public string UniqueLineReference { get; set; }

        public string InvoiceNo { get; set; }

        public string SystemPurchaseOrderNo { get; set; }

        public string PurchaseOrderNo { get; set; }

        public string SystemGoodsReceiptNo { get; set; }

        public string GoodsReceiptNo { get; set; }

        public string CreditorNo { get; set; }

        public Guid? MatchedPurchasedProduct { get; set; }

        public Guid? ProductLine { get; set; }

        public decimal MatchedCertainty { get; set; }

        public string ItemNo { get; set; }

        /// <summary>
        /// Excluded from both Json.NET and DataContract serialization. It returns a null or empty
        /// ItemNo unchanged and trims it otherwise.
        /// </summary>
        [JsonIgnore]
        [IgnoreDataMember]
        public string TrimmedItemNo
        {
            get
            {
                return string.IsNullOrEmpty(ItemNo) ? ItemNo : ItemNo.Trim();
            }
        }

        public string ReferenceItemNo { get; set; }

        public string Description { get; set; }

        public decimal Quantity { get; set; }

        public decimal MatchedQuantity { get; set; }

        public decimal ReceivedQuantity { get; set; }

        public string Unit { get; set; }

        public decimal UnitAmount { get; set; }

        public string Currency { get; set; }

        public decimal Discount { get; set; }

        public decimal DiscountAmount { get; set; }

        public decimal DiscountTotal { get; set; }

        public decimal LineTax { get; set; }

        public decimal TotalTax { get; set; }

        public decimal LineTotal { get; set; }

        public decimal Total { get; set; }

        public decimal FeeAmount { get; set; }

        public bool QuantityMatchSuccess { get; set; } = false;

        public bool UnitMatchSuccess { get; set; } = false;

        public bool UnitPriceMatchSuccess { get; set; } = false;

        public bool LineTotalMatchSuccess { get; set; } = false;

        public DateTime? ActualDeliveryDate { get; set; }

        /// <summary>
        /// Adds 25 for each true flag; for example, matched quantity and unit price give 50. The
        /// result is returned only and is not written to MatchedCertainty.
        /// </summary>
        public async Task<decimal> CalculateMatchCertainty()
        {
            decimal certainty = 0;

            if (QuantityMatchSuccess) certainty += 25;

            if (UnitMatchSuccess) certainty += 25;

            if (UnitPriceMatchSuccess) certainty += 25;

            if (LineTotalMatchSuccess) certainty += 25;

            return certainty;
        }

        /// <summary>
        /// Returns DiscountAmount when it is non-zero. Otherwise it treats Discount as a percentage
        /// of the gross and backs the amount out of LineTotal: LineTotal 90 with Discount 10 gives
        /// 90 / 0.9 = 100, so it returns 10. When both are zero it returns 0.
        /// </summary>
        public decimal GetDiscountAmount()
        {
            if (this.DiscountAmount != decimal.Zero)
                return this.DiscountAmount;
            else if (this.Discount != decimal.Zero)
            {
                // A Discount of 100 makes the divisor zero, and decimal division then throws
                // DivideByZeroException.
                decimal am = this.LineTotal / (decimal.One - (this.Discount / 100));
                return am - this.LineTotal;
            }
            return decimal.Zero;
        }

        /// <summary>
        /// Multiplies MatchedQuantity by the unit price. DiscountAmount is taken off per unit, and
        /// a non-zero Discount is checked last, so it replaces that result: MatchedQuantity 2,
        /// UnitAmount 50 and Discount 10 give 2 * 45 = 90.
        /// </summary>
        public decimal GetTotalDiscountedAmount()
        {
            decimal total = this.MatchedQuantity * this.UnitAmount;

            if(this.DiscountAmount != decimal.Zero)
            {
                total = this.MatchedQuantity * (this.UnitAmount - this.DiscountAmount);
            }

            if(this.Discount != decimal.Zero)
            {
                total = this.MatchedQuantity * (this.UnitAmount * (decimal.One - (this.Discount / 100)));
            }

            return total;
        }
    }
}
