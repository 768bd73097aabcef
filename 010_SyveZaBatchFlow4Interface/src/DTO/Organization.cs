using Syveza.BFOnline.Library.DTO;
using System.Collections.Generic;

namespace SyveZa.BatchFlow4.Interface.DTO
{
    /// <summary>
    /// The companies that share one name, shown together as one organisation on the company page.
    /// </summary>
    public class Organization
    {
        public string organizationName { get; set; }
        public List<CustomerInfo> companyList { get; set; }
    }
}
