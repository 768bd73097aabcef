/*
 * Pairs a new integer status with a message; the only constructor requires both.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public class FlowStatusInfo
    {
        public FlowStatusInfo(int status, string message)
        {
            this.NewStatus = status;
            this.Message = message;
        }

        public int NewStatus { get; set; }

        public string Message { get; set; }
    }
}
