using System;

namespace SyveZa.BatchFlow4.Interface.DTO
{
    /// <summary>
    /// One row of the deputy grid: the company, the deputy type (CompanyDeputyInfo.DeputyTypes as
    /// int) and the user or flow profile that stands in.
    /// </summary>
    public class OutOfOfficeGridInfo
    {
        public Guid CompanyId { get; set; }
        public int DeputyType { get; set; }
        public Guid DeputyId { get; set; }
    }

    /// <summary>
    /// An entry of a lookup list keyed by Guid.
    /// </summary>
    public class ListInfo
    {
        public Guid Id { get; set; }
        public string Name { get; set; }
    }

    /// <summary>
    /// An entry of a lookup list keyed by number.
    /// </summary>
    public class ListInfoClass
    {
        public ListInfoClass(int id, string description)
        {
            Id = id;
            Description = description;
        }

        public int Id { get; set; }
        public string Description { get; set; }
    }
}
