/*
 * Names two databases; with implicit numbering INVOICE is 0 and CONTRACTARCHIVE is 1.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public enum DatabaseType
    {
        INVOICE,
        CONTRACTARCHIVE
    }
}
