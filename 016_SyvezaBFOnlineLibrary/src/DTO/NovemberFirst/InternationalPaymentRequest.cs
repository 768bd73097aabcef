/*
 * Builds the JSON body for an international payment with Json.NET. Every property uses
 * NullValueHandling.Ignore, so unset values, including the nullable Amount and enums, are left out
 * of the output. Enum values are written as their names through StringEnumConverter. The
 * recipient's address nests an AddressInfo object.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public class InternationalPaymentRequest
    {
        [JsonProperty("BatchId", NullValueHandling = NullValueHandling.Ignore)]
        public string BatchId { get; set; }

        [JsonProperty("FromCurrencyCode", NullValueHandling = NullValueHandling.Ignore)]
        public string FromCurrencyCode { get; set; }

        /// <summary>
        /// Amount is a nullable double, so it is omitted when null; a set value of 0 is still
        /// written.
        /// </summary>
        [JsonProperty("Amount", NullValueHandling = NullValueHandling.Ignore)]
        public double? Amount { get; set; }

        /// <summary>
        /// StringEnumConverter writes the enum's member name, not its number, and reads a name back
        /// the same way.
        /// </summary>
        [JsonProperty("Side", NullValueHandling = NullValueHandling.Ignore)]
        [JsonConverter(typeof(StringEnumConverter))]
        public Side? Side { get; set; }

        [JsonProperty("SenderBankAccount", NullValueHandling = NullValueHandling.Ignore)]
        public string SenderBankAccount { get; set; }

        [JsonProperty("RecipientName", NullValueHandling = NullValueHandling.Ignore)]
        public string RecipientName { get; set; }

        [JsonProperty("RecipientAddress", NullValueHandling = NullValueHandling.Ignore)]
        public AddressInfo RecipientAddress { get; set; }

        [JsonProperty("RecipientBic", NullValueHandling = NullValueHandling.Ignore)]
        public string RecipientBic { get; set; }

        [JsonProperty("RecipientAccountNumber", NullValueHandling = NullValueHandling.Ignore)]
        public string RecipientAccountNumber { get; set; }

        [JsonProperty("ToCurrencyCode", NullValueHandling = NullValueHandling.Ignore)]
        public string ToCurrencyCode { get; set; }

        [JsonProperty("Message", NullValueHandling = NullValueHandling.Ignore)]
        public string Message { get; set; }

        /// <summary>
        /// The JSON name is "feeType" with a lower-case f, unlike the other properties, and any
        /// code that reads the payload must match that spelling.
        /// </summary>
        [JsonProperty("feeType", NullValueHandling = NullValueHandling.Ignore)]
        [JsonConverter(typeof(StringEnumConverter))]
        public FeeType? FeeType { get; set; }

        /// <summary>
        /// Written as a JSON array; null omits it, while an empty collection is written as [].
        /// </summary>
        [JsonProperty("RecipientEmail", NullValueHandling = NullValueHandling.Ignore)]
        public ICollection<string> RecipientEmail { get; set; }

        [JsonProperty("PaymentType", NullValueHandling = NullValueHandling.Ignore)]
        [JsonConverter(typeof(StringEnumConverter))]
        public PaymentType? PaymentType { get; set; }
    }
}
