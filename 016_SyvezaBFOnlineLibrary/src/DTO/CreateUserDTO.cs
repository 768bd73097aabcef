using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// A new user and the companies it is attached to by template.
    /// </summary>
    public class CreateUserDTO
    {
        public string Name { get; set; }
        public string Email { get; set; }
        public string Language { get; set; }
        public string AdLogin { get; set; }
        public List<UserCompanyAttachDTO> Companies { get; set; }
    }
}
