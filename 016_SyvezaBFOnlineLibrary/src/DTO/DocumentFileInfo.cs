/*
 * Describes one document file for display and check-out. It holds names, the parent folder, note
 * count, Version, check-out date, user and path. FileData holds the whole file contents in memory
 * when set, and Tag is an untyped object slot.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class DocumentFileInfo
    {
        public Guid Id { get; set; }
        public Guid ItemId { get; set; }
        public DateTime Created { get; set; }
        public string Filename { get; set; }
        public bool OcrDone { get; set; }
        public Guid ParentFolderId { get; set; }
        public string OrgFileName { get; set; }
        public string DisplayName { get; set; }
        public int NoteCount { get; set; }
        public int Version { get; set; }
        public object Tag { get; set; }
        public string Uploader { get; set; }
        public DateTime CheckOutDate { get; set; }
        public string CheckOutUser { get; set; }
        public string CheckOutPath { get; set; }
        public byte[] FileData { get; set; }
    }
}
