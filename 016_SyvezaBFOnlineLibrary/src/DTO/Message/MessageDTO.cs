/*
 * Carries one message: its Id and MessageType, an icon as a name and as raw bytes, a header and
 * body, a read-more link with its label, an AllUsers flag and an optional published date.
 */
using System;

namespace Syveza.BFOnline.Library.DTO.Message
{
    public class MessageDTO
    {
        // Non-editable fields
        public Guid Id { get; set; }
        public MessageType MessageType { get; set; }
        
        // Database supported fields
        public string Icon { get; set; }
        public byte[] IconData { get; set; }
        public string Header { get; set; }
        public string Body { get; set; }
        public string ReadMoreUrl { get; set; }
        public string ReadMoreLabel { get; set; }
        public bool AllUsers { get; set; }

        /// <summary>
        /// Null means no date has been set.
        /// </summary>
        public DateTime? PublishedDate { get; set; }
    }
}
