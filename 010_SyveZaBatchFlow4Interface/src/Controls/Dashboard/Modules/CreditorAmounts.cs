/*
 * Plain record with settable properties: a creditor name, an integer amount and a percent-of-total
 * string.
 */
using DevExpress.XtraCharts;
using SyveZa.BatchFlow4.Interface.Controls.Dashboard.Modules;

namespace SyveZa.BatchFlow4.Interface.Controls.Dashboard.Modules
{
    class CreditorAmounts {
      public string creditor_name { get; set; }
      public int amount { get; set; }
      /// <summary>
      /// Held as a string, so sorting or summing it needs parsing first.
      /// </summary>
      public string percent_of_total { get; set; }
    }
}
