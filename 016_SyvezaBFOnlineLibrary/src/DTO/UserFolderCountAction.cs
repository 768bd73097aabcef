using System;

namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// A folder whose document count a user shows on a company, with its colour (hex) and the view it opens.
    /// </summary>
    public class UserFolderCountAction
    {
        public Guid CompanyId { get; set; }
        public int SortOrder { get; set; }
        public string Color { get; set; }
        public string Action { get; set; }
    }
}
