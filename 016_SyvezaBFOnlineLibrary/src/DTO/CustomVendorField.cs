/*
 * Describes one custom vendor column: an Id, its internal column name, display label, integer data
 * type code and a read-only flag.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class CustomVendorField
    {
        public Guid Id { get; set; }
        public string ColumnName { get; set; }//NAVN INTERN
        public string Label { get; set; }//LABEL
        public int ColumnType { get; set; }//DATATYPE
        public bool IsReadonly { get; set; }//ReadOnly
    }
}
