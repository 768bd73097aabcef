/*
 * Reports, for one company, whether a user is in a flow profile and whether documents are in flow.
 * The constructor starts with an empty id and name and both flags false.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class PrepareRemovalCheck
    {
        public PrepareRemovalCheck()
        {
            CompanyId = Guid.Empty;
            CompanyName = string.Empty;
            userInFlowProfile = false;
            hasDocumentsInFlow = false;
        }

        public Guid CompanyId { get; set; }
        public string CompanyName { get; set; }
        public bool userInFlowProfile { get; set; }
        public bool hasDocumentsInFlow { get; set; }
    }
}
