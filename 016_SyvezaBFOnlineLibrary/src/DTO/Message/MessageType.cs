/*
 * How a message is shown: as a notification (0) or as a popup (1).
 */
namespace Syveza.BFOnline.Library.DTO.Message
{
    public enum MessageType
    {
        NOTIFICATION = 0,
        POPUP = 1
    }
}
