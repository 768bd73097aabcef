/*
 * Requests one export: the item Guid, whether to export again, and the IntegrationType. Its only
 * constructor takes all three values.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class ExportRequestDTO
    {        
        public ExportRequestDTO(Guid id, bool reExport, Library.Enums.IntegrationType integrationType)
        {
            this.Id = id;
            this.ReExport = reExport;
            this.IntegrationType = integrationType;
        }
        public Guid Id { get; set; }
        public bool ReExport { get; set; }
        public Library.Enums.IntegrationType IntegrationType { get; set; }
    }
}
