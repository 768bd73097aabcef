/*
 * Kinds of event written to a document's history, from creation and approval through export,
 * payment, moves and user changes.
 */
namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// ON LINE LYBARARY FILE 
    /// </summary>
    public enum HistoryEvent
    {
        AssignedToUser = 1,
        DocumentCreated = 2,
        ERPExport = 3,
        Accepted = 4,
        Declined = 5,
        FinalAccepted = 6,
        DeclineReason = 7,
        FlowCancelled = 8,
        FlowStatet = 9,
        ExportReady = 10,
        System = 11,
        DocumentPrintet = 12,
        ExportFailed = 13,
        /// <summary>
        /// No member has the value 14; the numbering jumps from 13 to 15.
        /// </summary>
        AccountingAdded = 15,
        AccountingChanged = 16,
        AccountingRemoved = 17,
        FieldChanged = 18,
        DocumentAttached = 19,
        AnnexNumberImported = 20,
        Deleted = 21,
        DocumentRenamed = 22,
        DocumentSendTo = 23,
        UserOutOfOffice = 24,
        DocumentDeleted = 25,
        DocumentEmailed = 26,
        DocumentSaved = 27,
        NoteRemoved = 28,
        PaymentFlowStarted = 29,
        PaymentApproved = 30,
        PaymentFinalApproved = 31,
        PaymentDeclined = 32,
        PaymentCompleted = 33,
        PaymentStarted = 34,
        DocumentMoved = 35,
        /// <summary>
        /// No member has the value 36; the numbering jumps from 35 to 37.
        /// </summary>
        UserReplacedInFlow = 37,
        UserRemoved = 38,
        OCROptimized = 39,
    }
}
