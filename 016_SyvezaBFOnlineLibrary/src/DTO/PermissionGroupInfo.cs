/*
 * Holds five permission flags (read, write, delete, execute, create) for one group, object and
 * feature, each named by Guid.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class PermissionGroupInfo
    {
        public Boolean Read { get; set; }
        public Boolean Write { get; set; }
        public Boolean Delete { get; set; }
        public Boolean Execute { get; set; }
        public Boolean Create { get; set; }
        public Guid ObjectId { get; set; }
        public Guid GroupId { get; set; }
        public Guid FeatureId { get; set; }
    }
}
