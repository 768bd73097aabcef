/*
 * Holds a currency quote nested in payment responses and trades. Each amount pairs with the
 * currency-code field beside it: from, to, fee, recipient fee, fast payment fee and settlement,
 * plus an exchange rate. All amounts are nullable doubles, so missing values stay null and are
 * left out when serialized.
 */
using Newtonsoft.Json;

namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public class Quote
    {
        [JsonProperty("FromCurrencyCode", NullValueHandling = NullValueHandling.Ignore)]
        public string FromCurrencyCode { get; set; }

        [JsonProperty("FromAmount", NullValueHandling = NullValueHandling.Ignore)]
        public double? FromAmount { get; set; }

        [JsonProperty("ToCurrencyCode", NullValueHandling = NullValueHandling.Ignore)]
        public string ToCurrencyCode { get; set; }

        [JsonProperty("ToAmount", NullValueHandling = NullValueHandling.Ignore)]
        public double? ToAmount { get; set; }

        [JsonProperty("FeeCurrencyCode", NullValueHandling = NullValueHandling.Ignore)]
        public string FeeCurrencyCode { get; set; }

        [JsonProperty("FeeAmount", NullValueHandling = NullValueHandling.Ignore)]
        public double? FeeAmount { get; set; }

        [JsonProperty("RecipientFeeCurrencyCode", NullValueHandling = NullValueHandling.Ignore)]
        public string RecipientFeeCurrencyCode { get; set; }

        [JsonProperty("RecipientFeeAmount", NullValueHandling = NullValueHandling.Ignore)]
        public double? RecipientFeeAmount { get; set; }

        [JsonProperty("FastPaymentFeeAmount", NullValueHandling = NullValueHandling.Ignore)]
        public double? FastPaymentFeeAmount { get; set; }

        [JsonProperty("FastPaymentFeeCurrencyCode", NullValueHandling = NullValueHandling.Ignore)]
        public string FastPaymentFeeCurrencyCode { get; set; }

        [JsonProperty("SettlementCurrencyCode", NullValueHandling = NullValueHandling.Ignore)]
        public string SettlementCurrencyCode { get; set; }

        [JsonProperty("SettlementAmount", NullValueHandling = NullValueHandling.Ignore)]
        public double? SettlementAmount { get; set; }

        /// <summary>
        /// ExchangeRate has no currency field of its own.
        /// </summary>
        [JsonProperty("ExchangeRate", NullValueHandling = NullValueHandling.Ignore)]
        public double? ExchangeRate { get; set; }
    }
}
