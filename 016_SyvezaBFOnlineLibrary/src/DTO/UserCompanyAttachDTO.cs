/*
 * Pairs a CompanyId with a TemplateId, both Guids.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class UserCompanyAttachDTO
    {
        public Guid CompanyId { get; set; }
        public Guid TemplateId { get; set; }
    }
}
