/*
 * Describes one language with a selection flag and counts of translated texts out of the total.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public class LanguageInfo
    {
        public string Id { get; set; }
        public string Description { get; set; }
        public bool Selected { get; set; }
        public int TranslatedCount { get; set; }
        public int TotalCount { get; set; }
    }
}
