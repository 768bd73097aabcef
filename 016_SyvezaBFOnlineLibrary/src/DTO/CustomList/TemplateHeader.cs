/*
 * Describes a template: its name, whether it is public, its profile id, owning user id, vendor
 * number and whether it uses an amount.
 */
using System;

namespace Syveza.BFOnline.Library.DTO.CustomList
{
    public class TemplateHeader
    {
        /// <summary>
        /// Sets every member, so neither string starts as null and all three ids start as
        /// Guid.Empty.
        /// </summary>
        public TemplateHeader()
        {
            Id = Guid.Empty;
            Name = "";
            IsPublic = false;
            Profile = Guid.Empty;
            UserId = Guid.Empty;
            VendorNo = "";
            UseAmount = false;
        }

        public Guid Id { get; set; }
        public string Name { get; set; }
        public bool IsPublic { get; set; }
        public Guid Profile { get; set; }
        public Guid UserId { get; set; }
        public string VendorNo { get; set; }
        public bool UseAmount { get; set; }
    }
}
