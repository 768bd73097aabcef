using System;

namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// A role template of a company that a new user is created from.
    /// </summary>
    public class User_Create_Template_DTO
    {
        public Guid Id { get; set; }
        public Guid CompanyId { get; set; }
        public string Name { get; set; }
    }
}
