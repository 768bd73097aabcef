/*
 * Holds one creditor's master data together with a RisikaAssessment whose methods turn a status, a
 * text rating and a numeric score into a risk level and a translation key.
 * CreditorInfo.GetProperty reads any of its public properties from a name string at run time. This
 * lets the numbered Date, Bol and Txt slots and the SplitInvoice_ aliases be read by name. In
 * RisikaAssessment, GetStatusTranslationKey calls GetScore. GetScore lets the numeric RisikaScore
 * override the RiskAssessment text, and lets a non-active Status override both.
 */
using System;
using System.Linq;
using System.Reflection;

namespace Syveza.BFOnline.Library.DTO
{
    public class CreditorInfo
    {
        public Guid id { get; set; }	
        public string Name { get; set; }
        public string CreditorNumber { get; set; }
        public string CVR { get; set; }
        public string Address1 { get; set; }
        public string Address2 { get; set; }
        public string ZipCode { get; set; }
        public string City { get; set; }
        public string Country { get; set; }
	      public string CountryCode { get; set; }
        public string PhoneNumber { get; set; }
        public int PaymentDays { get; set; } 
        public string CurrencyCode { get; set; }
        public bool IsSplit { get; set; }
        public bool IsMatch { get; set; }
        public string IntercompanyAccount { get; set; }
        public RisikaAssessment RisikaAssessment { get; set; }

        /// <summary>
        /// Read-only alias of IsSplit with no backing field of its own, so it always reflects
        /// IsSplit; GetProperty("SplitInvoice_Use") returns the same value.
        /// </summary>
        public bool SplitInvoice_Use { get { return IsSplit; }}

        /// <summary>
        /// Read-only alias of IntercompanyAccount, so it changes whenever that property does.
        /// </summary>
        public string SplitInvoice_FinanceAccount { get { return IntercompanyAccount; } }

        public string Risk { get; set; }
        public string Note { get; set; }	
        public string ContactName { get; set; }	
        public string ContactEmail { get; set; }	
        public string ContactPhone { get; set; }	
        public string WebSite { get; set; }
	
        public string AccountNumber { get; set; }	
        public string SWIFT_BIC { get; set; }	

        public string OCRString { get; set; }
        public Guid FlowProfileId { get; set; }
        public string InvoiceEmail { get; set; }
        public string DefaultUserName { get; set; }
        public DateTime OIONotificationSend { get; set; }
        public string ImportKey { get; set; }
        public string DefaultAccount { get; set; }

        /// <summary>
        /// Ten numbered DateTime slots with no fixed meaning in this class; an unset slot holds
        /// DateTime.MinValue.
        /// </summary>
        public DateTime Date1 { get; set; }
        public DateTime Date2 { get; set; }
        public DateTime Date3 { get; set; }
        public DateTime Date4 { get; set; }
        public DateTime Date5 { get; set; }
        public DateTime Date6 { get; set; }
        public DateTime Date7 { get; set; }
        public DateTime Date8 { get; set; }
        public DateTime Date9 { get; set; }
        public DateTime Date10 { get; set; }

        /// <summary>
        /// Ten numbered bool slots, false until set.
        /// </summary>
        public bool Bol1 { get; set; }
        public bool Bol2 { get; set; }
        public bool Bol3 { get; set; }
        public bool Bol4 { get; set; }
        public bool Bol5{ get; set; }
        public bool Bol6 { get; set; }
        public bool Bol7 { get; set; }
        public bool Bol8 { get; set; }
        public bool Bol9 { get; set; }
        public bool Bol10 { get; set; }

        /// <summary>
        /// Ten numbered string slots, null until set; like the Date and Bol slots they can be read
        /// through GetProperty, e.g. "txt3" returns Txt3.
        /// </summary>
        public string Txt1 { get; set; }
        public string Txt2 { get; set; }
        public string Txt3 { get; set; }
        public string Txt4 { get; set; }
        public string Txt5 { get; set; }
        public string Txt6 { get; set; }
        public string Txt7 { get; set; }
        public string Txt8 { get; set; }
        public string Txt9 { get; set; }
        public string Txt10 { get; set; }


        /// <summary>
        /// Finds a public property by name, ignoring case, and returns its value boxed as object;
        /// for example GetProperty("paymentdays") matches PaymentDays and returns its int.
        /// </summary>
        public object GetProperty(string Name)
        {
            PropertyInfo[] properties = this.GetType().GetProperties();
            // Both sides are upper-cased before comparing, so "CVR", "cvr" and "Cvr" all select
            // CVR; no two properties declared here differ only in case, so at most one matches.
            PropertyInfo foundProperty = properties.Where(x => x.Name.ToUpper() == Name.ToUpper()).FirstOrDefault();
            return foundProperty.GetValue(this,null);
        }

        

    }

    /// <summary>
    /// Holds one assessment result for a company: a Status text, a nullable numeric RisikaScore and
    /// a RiskAssessment text.
    /// </summary>
    public class RisikaAssessment
    {
        public Guid Id { get; set; }
        public string CVR { get; set; }
        public string CompanyName { get; set; }
        public string Status { get; set; }
        public int? RisikaScore { get; set; }
        public string RiskAssessment { get; set; }

        /// <summary>
        /// Returns "NO_RISIKA_DATA" when there is no assessment text. Returns a key built from
        /// Status for any other status. Returns "RISIKA_&lt;level&gt;_RISK" for an empty or ACTIVE
        /// status.
        /// </summary>
        public string GetStatusTranslationKey()
        {
            // This test comes first, so a missing RiskAssessment gives "NO_RISIKA_DATA" whatever
            // Status holds.
            if (this.RiskAssessment == null)
            {
                return "NO_RISIKA_DATA";
            }

            string upperStatus = this.Status.ToUpper();
            switch (upperStatus)
            {
                default:
                    // Any other status becomes its upper-case form with spaces replaced by
                    // underscores, e.g. "Under bankruptcy" gives "UNDER_BANKRUPTCY".
                    return upperStatus.Replace(" ", "_");

                // Empty and ACTIVE statuses take their key from GetScore. Example: RiskAssessment
                // "medium" with RisikaScore 8 makes GetScore return "LOW", giving
                // "RISIKA_LOW_RISK". A null score gives "NO_RISIKA_DATA".
                case "":
                case "ACTIVE":
                    if (this.GetScore() != null)
                    {
                        return "RISIKA_" + this.GetScore() + "_RISK";
                    }
                    else
                    {
                        return "NO_RISIKA_DATA";
                    }
            }
        }

        /// <summary>
        /// Returns "LOW", "MEDIUM", "HIGH" or null, taking the level from three sources in rising
        /// priority: the RiskAssessment text, then RisikaScore, then Status.
        /// </summary>
        public string GetScore()
        {
            string score = null;
            // Without assessment text the result is null, before RisikaScore or Status are looked
            // at.
            if (RiskAssessment == null)
            {
                return score;
            }
            // Only the three level words, in any case, are taken over; any other text leaves score
            // null.
            switch (RiskAssessment.ToUpper())
            {
                case "LOW":
                case "MEDIUM":
                case "HIGH":
                    score = RiskAssessment.ToUpper();
                    break;
            }

            // A score from 1 to 10 replaces the text level: 7-10 is LOW, 4-6 MEDIUM, 1-3 HIGH. A
            // null score, or one outside 1-10, keeps the text level; e.g. text "High" with score 9
            // gives "LOW".
            switch (RisikaScore)
            {
                case 7:
                case 8:
                case 9:
                case 10:
                    score = "LOW";
                    break;
                case 4:
                case 5:
                case 6:
                    score = "MEDIUM";
                    break;
                case 1:
                case 2:
                case 3:
                    score = "HIGH";
                    break;
            }

            // Any Status other than empty or ACTIVE, in any case, forces "HIGH" over both earlier
            // results.
            if (this.Status.ToUpper() != "" && this.Status.ToUpper() != null && this.Status.ToUpper() != "ACTIVE")
            {
                return score = "HIGH";
            }

            return score;
        }
    }
}
