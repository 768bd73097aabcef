/*
 * Represents one custom-list row: its own id, the id of the item it belongs to, and its field
 * data.
 */
using System;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO.CustomList
{
    public class CustomListRowData
    {
        public CustomListRowData(Guid id,Guid itemId, List<FieldData> fields)
        {
            Id = id;
            Fields = fields;
            ItemId = itemId;
        }

        /// <summary>
        /// Leaves both ids at Guid.Empty and starts with an empty, non-null field list.
        /// </summary>
        public CustomListRowData()
        {
            Id = Guid.Empty;
            ItemId = Guid.Empty;
            Fields = new List<FieldData>();
        }
        public Guid Id { get; set; }
        public Guid ItemId { get; set; }
        public List<FieldData> Fields { get; set; }
    }
}
