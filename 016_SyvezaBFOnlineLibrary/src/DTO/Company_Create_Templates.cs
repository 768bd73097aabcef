/*
 * Pairs one CompanyId with a list of User_Create_Template_DTO entries; Templates starts null.
 */
using System;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO
{
    public class Company_Create_Templates
    {
        public Guid CompanyId { get; set; }

        public List<Library.DTO.User_Create_Template_DTO> Templates { get; set; }

    }
}
