/*
 * Carries one named field and its value for a document, together with that document's other field
 * data.
 */
using System.Collections.Generic;
using System;

namespace Syveza.BFOnline.Library.DTO.CustomList
{
    public class FieldMapping
    {
        public Guid DocumentId { get; set; }
        public string FieldName { get; set; }
        public string FieldValue { get; set; }
        public List<FieldData> fields { get; set; }
    }
}
