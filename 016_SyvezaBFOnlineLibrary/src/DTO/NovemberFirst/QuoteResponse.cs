/*
 * Holds the same quote values as Quote, with Failed and ErrorMessage added. There are no JSON
 * attributes, so Json.NET uses the property names and writes every field.
 */
namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public class QuoteResponse
    {
        public string FromCurrencyCode { get; set; }
        /// <summary>
        /// Amounts are plain doubles, so a value that was never set reads as 0 and cannot be told
        /// apart from a real zero.
        /// </summary>
        public double FromAmount { get; set; }
        public string ToCurrencyCode { get; set; }
        public double ToAmount { get; set; }
        public string FeeCurrencyCode { get; set; }
        public double FeeAmount { get; set; }
        public string RecipientFeeCurrencyCode { get; set; }
        public double RecipientFeeAmount { get; set; }
        public double FastPaymentFeeAmount { get; set; }
        public string FastPaymentFeeCurrencyCode { get; set; }
        public string SettlementCurrencyCode { get; set; }
        public double SettlementAmount { get; set; }
        public double ExchangeRate { get; set; }
        public bool Failed { get; set; }
        public string ErrorMessage { get; set; }
    }
}
