/*
 * Two fee options: Shared has the value 0 and Ours has the value 1.
 */
namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public enum FeeType
    {
        Shared = 0,
        Ours = 1,
    }
}
