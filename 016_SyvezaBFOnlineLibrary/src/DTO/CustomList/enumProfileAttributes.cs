/*
 * The values are powers of two, so they combine as bits, e.g. 1 | 4 = 5.
 */
namespace Syveza.BFOnline.Library.DTO.CustomList
{
    public enum enumProfileAttributes
    {
        ShowDocumentAmount = 1,
        ShowListAmount = 2,
        ShowDiff = 4
    }
}
