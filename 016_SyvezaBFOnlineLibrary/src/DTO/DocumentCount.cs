/*
 * Pairs a document Count with the SerialNumber, ViewName and Label it belongs to.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public class DocumentCount
    {
        public string SerialNumber { get; set; }
        public int Count { get; set; }
        public string ViewName { get; set; }
        public string Label { get; set; }
    }
}
