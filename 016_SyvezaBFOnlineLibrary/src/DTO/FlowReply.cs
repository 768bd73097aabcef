namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// ON LINE LYBARARY FILE 
    /// </summary>
    public enum FlowReply
    {
        /// <summary>
        /// No zero member, so a default FlowReply is not a valid reply.
        /// </summary>
        Accepted = 1,
        Declined = 2
    }
}
