/*
 * Describes one node of a menu tree, linked to its parent by the Parent Guid. It carries labels,
 * an action, view names, count and data queries stored as strings, and a SortOrder. ChildrenLoaded
 * and TreeExpand are flags kept on the node.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class TreeMenuItem
    {
        public Guid Id { get; set; }
        public Guid Parent { get; set; }
        public string MenuType { get; set; }
        public string Label { get; set; }
        public string LabelNoTranslation { get; set; }
        public string Action { get; set; }
        public string Tooltip { get; set; }
        public bool RowsReadOnly { get; set; }
        public bool ChildrenLoaded { get; set; }
        public string ViewProfileName { get; set; }
        public string ViewName { get; set; }
        public string ColumnTranslator { get; set; }
        public bool TreeExpand { get; set; }
        public string Query { get; set; }
        public string CountQuery { get; set; }
        public int SortOrder { get; set; }
    }
}
