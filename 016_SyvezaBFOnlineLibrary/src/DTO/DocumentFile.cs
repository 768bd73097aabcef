/*
 * Describes one stored document file. It carries Guid links to its item, folder and line, the
 * creation time, current and original file names, the uploader, and OCR done and failed flags.
 * ParentFolder and ParrentFolderId are separate Guid properties.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class DocumentFile
    {
        public Guid Id { get; set; }
        public Guid ItemId { get; set; }
        public DateTime Created { get; set; }
        public string Filename { get; set; }
        public bool OcrDone { get; set; }
        public Guid ParentFolder { get; set; }
        public string OrigFilename { get; set; }
        public string Uploader { get; set; }
        public Guid ParrentFolderId { get; set; }
        public string OioDocId { get; set; }
        public bool OcrFailed { get; set; }
        public Guid LineId { get; set; }
    }
}
