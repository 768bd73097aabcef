/*
 * Status of a document in its approval, export or payment flow.
 */
namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// ON LINE LYBARARY FILE 
    /// </summary>
    public enum FlowStatus
    {
        NotInFlow = 0,
        InFlow = 1,
        FlowCancelled = 2,
        FlowDeclined = 3,
        FlowAccepted = 4,
        /// <summary>
        /// NotSet is 100, well apart from the other values, which run from 0 to 19 without gaps.
        /// </summary>
        NotSet = 100,
        FlowWait = 5,
        Deleted = 6,
        Exported = 7,
        Paid = 8,
        Archived = 9,
        ExportReady = 10,
        ExportFailed = 11,
        Minuba = 12,
        Microbizz = 13,
        PaymentScheduled = 14,
        PaymentAwaiting = 15,
        PaymentRejected = 16,
        InPaymentFlow = 17,
        PaymentCompleted = 18,
        Moved = 19,
    }
}
