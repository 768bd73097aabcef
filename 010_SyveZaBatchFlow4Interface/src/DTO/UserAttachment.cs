using Syveza.BFOnline.Library.DTO;
using System;
using System.Collections.Generic;

namespace SyveZa.BatchFlow4.Interface.DTO
{
    /// <summary>
    /// A company a new user can be attached to, with the role templates to choose from.
    /// selectedRole is Guid.Empty until a template is chosen.
    /// </summary>
    public class UserAttachment
    {
        public Guid companyId { get; set; }
        public string companyName { get; set; }
        public bool isChecked { get; set; }
        public Guid selectedRole { get; set; }
        public List<User_Create_Template_DTO> roles { get; set; }
    }
}
