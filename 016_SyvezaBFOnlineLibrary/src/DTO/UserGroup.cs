/*
 * Describes one user group by Guid, name and description, with a NoSelectiveAccounting flag.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class UserGroup
    {
        public Guid Id { get; set; }
        public string Name { get; set; }
        public bool NoSelectiveAccounting { get; set; }
        public string Description { get; set; }
    }
}
