/*
 * Records the export result for one item and one integration: a numeric id, ExportState, message,
 * document id and creation or update time.
 */
using System;
using Syveza.BFOnline.Library.Enums;


namespace Syveza.BFOnline.Library.DTO
{
    public class ExportStatusInfo
    {
        /// <summary>
        /// Leaves every property at its default: zero id, empty Guid, both enums at 0, null strings
        /// and DateTime.MinValue.
        /// </summary>
        public ExportStatusInfo()
        {

        }

        /// <summary>
        /// The integrationType argument is stored in IntegrationTypeId, which is typed as the enum
        /// itself.
        /// </summary>
        public ExportStatusInfo(int exportStatusId, Guid itemId, IntegrationType integrationType, ExportState exportState, string message, string docId, DateTime createUpdateDate)
        {
            this.ExportStatusId = exportStatusId;
            this.ItemId = itemId;
            this.IntegrationTypeId = integrationType;
            this.Status = exportState;
            this.Message = message;
            this.DocId = docId;
            this.CreateUpdateDate = createUpdateDate;
        }

        /// <summary>
        /// Set by neither constructor, so it starts false.
        /// </summary>
        public bool Selected { get; set; }

        public int ExportStatusId { get; set; }

        public Guid ItemId { get; set; }

        public Syveza.BFOnline.Library.Enums.IntegrationType IntegrationTypeId { get; set; }

        public Syveza.BFOnline.Library.Enums.ExportState Status { get; set; }

        public string Message { get; set; }

        public string DocId { get; set; }

        public DateTime CreateUpdateDate { get; set; }

    }
}
