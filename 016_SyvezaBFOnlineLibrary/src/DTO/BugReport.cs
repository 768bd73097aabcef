/*
 * Carries the details of one error. The outer and inner Exception objects are kept as two separate
 * properties, alongside strings for the system, user, document, BatchFlow version and message,
 * Serial and database.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class BugReport
    {
        public Exception outerException { get; set; }
        public Exception innerException { get; set; }
        public string OperatingSystem { get; set; }
        public string Username { get; set; }
        public string DocumentId { get; set; }
        public string BatchFlowVersion { get; set; }
        public string BatchFlowMessage { get; set; }
        public string Serial { get; set; }
        public string DatabaseName { get; set; }

    }
}
