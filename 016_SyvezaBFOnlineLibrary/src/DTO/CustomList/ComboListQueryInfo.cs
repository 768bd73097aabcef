/*
 * Carries a document id and that document's field data for a combo-list query.
 */
using System;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO.CustomList
{
    public class ComboListQueryInfo
    {
        public Guid DocumentId { get; set; }
        public List<FieldData> fields { get; set; }
    }
}
