using System;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// A user's out-of-office period and the deputy chosen in each company.
    /// </summary>
    public class OutOfOfficeInfo
    {
        public bool Active { get; set; }
        public bool Unlimited { get; set; }
        public DateTime StartDate { get; set; }
        public DateTime EndDate { get; set; }
        public List<CompanyDeputyInfo> companyDeputies { get; set; } = new List<CompanyDeputyInfo>();
    }
}
