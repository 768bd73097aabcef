namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// ON LINE LYBARARY FILE 
    /// </summary>
    public enum StepFlowProfileType
    {
        /// <summary>
        /// Values 2 and 3 are unused; keep numbers stable as they are persisted.
        /// </summary>
        StepFlow = 0,
        AcceptByMaxLimitAndNextApprover = 1,
        MultiFlow = 4,
        PaymentFlow = 5
    }
}
