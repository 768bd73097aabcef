/*
 * The values are powers of two, so contexts combine as bits, e.g. Approve | Export = 5.
 */
namespace Syveza.BFOnline.Library.Enums
{
    public enum ValidationContext
    {
        Approve = 1,
        Flow = 2,
        Export = 4,
        PaymentFlow = 8,
        Delete = 16,
        Decline = 32
    }
}
