/*
 * Pairs a Code string with its Country name; both start null.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public class CountryCode
    {
        public string Code { get; set; }
        public string Country { get; set; }

    }
}
