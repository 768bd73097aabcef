/*
 * Receives the result of a local payment. Amount and Fee come directly on the response rather than
 * in a Quote or Trade, and there is no settlement BIC field. Null or missing JSON values leave
 * properties null, and the addresses nest AddressInfo objects.
 */
using Newtonsoft.Json;
using System;

namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public class LocalPaymentResponse
    {
        [JsonProperty("BatchId", NullValueHandling = NullValueHandling.Ignore)]
        public string BatchId { get; set; }

        [JsonProperty("PaymentReference", NullValueHandling = NullValueHandling.Ignore)]
        public string PaymentReference { get; set; }

        [JsonProperty("Status", NullValueHandling = NullValueHandling.Ignore)]
        public string Status { get; set; }

        [JsonProperty("Erroressage", NullValueHandling = NullValueHandling.Ignore)]
        public string Erroressage { get; set; }

        [JsonProperty("Amount", NullValueHandling = NullValueHandling.Ignore)]
        public double? Amount { get; set; }

        [JsonProperty("Fee", NullValueHandling = NullValueHandling.Ignore)]
        public double? Fee { get; set; }

        [JsonProperty("SettlementAccountNumber", NullValueHandling = NullValueHandling.Ignore)]
        public string SettlementAccountNumber { get; set; }

        [JsonProperty("LatestSettlementDate", NullValueHandling = NullValueHandling.Ignore)]
        public DateTimeOffset? LatestSettlementDate { get; set; }

        [JsonProperty("RecipientAddress", NullValueHandling = NullValueHandling.Ignore)]
        public AddressInfo RecipientAddress { get; set; }

        [JsonProperty("PayerAddress", NullValueHandling = NullValueHandling.Ignore)]
        public AddressInfo PayerAddress { get; set; }

    }
}
