/*
 * Where a message is shown: in both places (0), on the web (1) or in the client (2).
 */
namespace Syveza.BFOnline.Library.DTO.Message
{
    public enum ShowMessageType
    {
        BOTH = 0,
        WEB = 1,
        CLIENT = 2
    }
}
