/*
 * Names three Guids for a removal: the document user, the document flow and the replacement user.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class RemoveUserFromCompanyRequest
    {
        public Guid DocumentUser { get; set; }
        public Guid DocumentFlow { get; set; }
        public Guid ReplacementUser { get; set; }
    }
}
