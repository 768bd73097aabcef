/*
 * Holds a login token response with user details and flags, and the customer integrations as a
 * JSON string.
 */
using System.Collections.Generic;

namespace Syveza.BFOnline.Library
{
    public class TokenData
    {
        public string access_token { get; set; }
        public string token_type { get; set; }
        public int expires_in { get; set; }
        public string userName { get; set; }
        public string userId { get; set; }
        public string userLogin { get; set; }
        public string UserLanguage { get; set; }
        public string ActiveDaysLeft { get; set; }
        public string MissingPaymentDaysLeft { get; set; }
        public bool changePassword { get; set; }
        public bool validatePhone { get; set; }
        public bool TravelModule { get; set; }
        public string customerIntegrations { get; set; }

        /// <summary>
        /// Parses customerIntegrations again on every read, so each call returns a new list. For
        /// example, "[[1,2],[3,4]]" gives two inner lists of two ints. Null gives null, and
        /// malformed JSON throws.
        /// </summary>
        public List<List<int>> integrations
        {
            get
            {
                return customerIntegrations == null ? null : Newtonsoft.Json.JsonConvert.DeserializeObject<List<List<int>>>(customerIntegrations);
            }
        }

    }
}
