using System;

namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// The deputy of an absent user in one company: a company user or a flow profile.
    /// </summary>
    public class CompanyDeputyInfo
    {
        public enum DeputyTypes
        {
            CompanyUser = 0,
            FlowProfile = 1
        }

        public Guid CompanyId { get; set; }
        public Guid DeputyUser { get; set; }
        public Guid DeputyFlow { get; set; }
    }
}
