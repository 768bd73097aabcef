/*
 * Describes one customer database on a server: customer ids and names, serial, icon and display
 * names, and whether to reach it through an API at ApiUrl. The database type is kept as the string
 * strDbType.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class ServerDatabaseInfo
    {
        public string CustomerCvr { get; set; }
        public string CustomerEan { get; set; }
        public string strDbType { get; set; }
        public Guid CustomerId { get; set; }
        public string Icon { get; set; }
        public bool UseApi { get; set; }
        public string ApiUrl { get; set; }
        public string CustomerName { get; set; }
        public string Description { get; set; }
        public string SerialNumber { get; set; }
        public string DisplayName { get; set; }
        public string MobileHostName { get; set; }
    }
}
