/*
 * Holds the settings of one custom-list column: its name, caption, default value, display
 * position, visibility, type number and formatting, and whether it is read-only or mandatory.
 * ListProfileId ties the column to the profile it belongs to. For a column that takes its values
 * from a list, the lookup members hold the SQL text, the column to return and the columns to
 * search.
 */
using System;
using System.Runtime.Serialization;

namespace Syveza.BFOnline.Library.DTO.CustomList
{
    public class Column
    {
        [DataMember]
        public Guid Id { get; set; }
        [DataMember]
        public Guid ListProfileId { get; set; }
        [DataMember]
        public string ColumnName { get; set; }
        [DataMember]
        public string DefaultValue { get; set; }
        [DataMember]
        public bool ReadOnly { get; set; }
        [DataMember]
        public int DisplayIndex { get; set; }
        [DataMember]
        public bool Visible { get; set; }
        [DataMember]
        public int ColumnType { get; set; }
        [DataMember]
        public string Formating { get; set; }
        [DataMember]
        public string Caption { get; set; }
        [DataMember]
        public bool Mandatory { get; set; }
        [DataMember]
        public bool SelectiveAccounting { get; set; }
        [DataMember]
        public bool UsedInTravel { get; set; }
        /// <summary>
        /// ValidateSQL, the three lookup members and ListMustReloadOnEdit carry no DataMember
        /// attribute, unlike the members above.
        /// </summary>
        public string ValidateSQL { get; set; }
        [DataMember]
        public bool IsListField { get; set; }
        public string LookupListSql { get; set; }
        public string LookupListReturnColumnName { get; set; }
        public string LookupListSearchColumns { get; set; }
        public bool ListMustReloadOnEdit {  get; set; }
    }
}
