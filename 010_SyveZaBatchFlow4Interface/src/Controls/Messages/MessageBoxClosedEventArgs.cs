/*
 * Carries the closed message's DTO to ClosedMessageEvent handlers.
 */
using Syveza.BFOnline.Library.DTO.Message;

namespace SyveZa.BatchFlow4.Interface.Controls.Messages
{
    public class MessageBoxClosedEventArgs
    {
        public MessageDTO message;
    }
}
