/*
 * Maps a postal address to JSON through Json.NET, using the same property names.
 * NullValueHandling.Ignore leaves out any null field when writing. A partly filled address
 * therefore sends only the fields that are set, and a JSON null in the input leaves the property
 * null.
 */
using Newtonsoft.Json;

namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public class AddressInfo
    {
        [JsonProperty("Street1", NullValueHandling = NullValueHandling.Ignore)]
        public string Street1 { get; set; }
    
        [JsonProperty("Street2", NullValueHandling = NullValueHandling.Ignore)]
        public string Street2 { get;set; }

        [JsonProperty("PostCode", NullValueHandling = NullValueHandling.Ignore)]
        public string PostCode { get;set; }

        [JsonProperty("City", NullValueHandling = NullValueHandling.Ignore)]
        public string City { get;set; }

        [JsonProperty("CountryCode", NullValueHandling = NullValueHandling.Ignore)]
        public string CountryCode { get; set; }

        [JsonProperty("Country", NullValueHandling = NullValueHandling.Ignore)]
        public string Country { get; set; }

    }
}
