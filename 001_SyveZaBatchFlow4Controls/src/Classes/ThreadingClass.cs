using System;
using Syveza.BFOnline.Library.DTO.CustomList;
using SyveZa.BatchFlow4.Controls.Controls;

namespace SyveZa.BatchFlow4.Controls.Classes
{
    /// <summary>
    /// What a lookup-list loader thread of ctrlCustomList needs: the column, the document, the
    /// list's name and the editor that receives the rows.
    /// </summary>
    public class ThreadingClass
    {
        public Column Column { get; set; }
        public Guid ItemId { get; set; }
        public string ListName { get; set; }
        public RepositoryItemCustomGridLookUpEdit ListItem { get; set; }
    }
}
