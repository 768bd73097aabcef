/*
 * Describes a trade as an ExecutionResult string, its Quote, a payment reference and a latest
 * settlement date. Each is left out of the JSON when null.
 */
using Newtonsoft.Json;
using System;

namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public class Trade
    {
        [JsonProperty("ExecutionResult", NullValueHandling = NullValueHandling.Ignore)]
        public string ExecutionResult { get; set; }

        [JsonProperty("Quote", NullValueHandling = NullValueHandling.Ignore)]
        public Quote Quote { get; set; }

        [JsonProperty("PaymentReference", NullValueHandling = NullValueHandling.Ignore)]
        public string PaymentReference { get; set; }

        [JsonProperty("LatestSettlementDate", NullValueHandling = NullValueHandling.Ignore)]
        public DateTimeOffset? LatestSettlementDate { get; set; }
    }
}
