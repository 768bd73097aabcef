/*
 * Receives the result of an international payment as JSON. It carries the batch and payment
 * reference, a status string, a top-level Quote and a Trade that holds its own Quote, settlement
 * details, and the recipient and payer addresses. Absent or null JSON values leave the matching
 * property null.
 */
using Newtonsoft.Json;
using System;

namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public class InternationalPaymentResponse
    {
        [JsonProperty("BatchId", NullValueHandling = NullValueHandling.Ignore)]
        public string BatchId { get; set; }

        [JsonProperty("PaymentReference", NullValueHandling = NullValueHandling.Ignore)]
        public string PaymentReference { get; set; }

        [JsonProperty("Status", NullValueHandling = NullValueHandling.Ignore)]
        public string Status { get; set; }

        [JsonProperty("Quote", NullValueHandling = NullValueHandling.Ignore)]
        public Quote Quote { get; set; }

        [JsonProperty("Trade", NullValueHandling = NullValueHandling.Ignore)]
        public Trade Trade { get; set; }

        [JsonProperty("Erroressage", NullValueHandling = NullValueHandling.Ignore)]
        public string Erroressage { get; set; }

        [JsonProperty("SettlementBicCode", NullValueHandling = NullValueHandling.Ignore)]
        public string SettlementBicCode { get; set; }

        [JsonProperty("SettlementAccountNumber", NullValueHandling = NullValueHandling.Ignore)]
        public string SettlementAccountNumber { get; set; }

        /// <summary>
        /// DateTimeOffset keeps the offset given in the JSON rather than converting it to local
        /// time.
        /// </summary>
        [JsonProperty("LatestSettlementDate", NullValueHandling = NullValueHandling.Ignore)]
        public DateTimeOffset? LatestSettlementDate { get; set; }

        [JsonProperty("RecipientAddress", NullValueHandling = NullValueHandling.Ignore)]
        public AddressInfo RecipientAddress { get; set; }

        [JsonProperty("PayerAddress", NullValueHandling = NullValueHandling.Ignore)]
        public AddressInfo PayerAddress { get; set; }
    }
}
