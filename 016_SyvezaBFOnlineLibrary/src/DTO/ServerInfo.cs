/*
 * Holds a server address and port with the display name, serial and customer name shown for it.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public class ServerInfo
    {
        public string ServerUrl { get; set; }

        public int ServerPort { get; set; }

        public string DisplayName { get; set; }

        public string Serial { get; set; }

        public string CustomerName { get; set; }
    }
}
