/*
 * Builds the JSON body for a local payment in the same way as the international request, but with
 * no currency, Side, BIC, fee type or payment type fields. Null properties are left out of the
 * JSON.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public class LocalPaymentRequest
    {
        [JsonProperty("BatchId", NullValueHandling = NullValueHandling.Ignore)]
        public string BatchId { get; set; }

        [JsonProperty("Amount", NullValueHandling = NullValueHandling.Ignore)]
        public double? Amount { get; set; }

        [JsonProperty("SenderBankAccount", NullValueHandling = NullValueHandling.Ignore)]
        public string SenderBankAccount { get; set; }

        [JsonProperty("RecipientName", NullValueHandling = NullValueHandling.Ignore)]
        public string RecipientName { get; set; }

        [JsonProperty("RecipientAddress", NullValueHandling = NullValueHandling.Ignore)]
        public AddressInfo RecipientAddress { get; set; }
  
        [JsonProperty("RecipientAccountNumber", NullValueHandling = NullValueHandling.Ignore)]
        public string RecipientAccountNumber { get; set; }

        /// <summary>
        /// Null omits the field, and an empty collection is written as [].
        /// </summary>
        [JsonProperty("RecipientEmail", NullValueHandling = NullValueHandling.Ignore)]
        public ICollection<string> RecipientEmail { get; set; }

        [JsonProperty("Message", NullValueHandling = NullValueHandling.Ignore)]
        public string Message { get; set; }
    }
}
