/*
 * Lists the allowed source and target currencies as two string arrays.
 */
namespace Syveza.BFOnline.Library.DTO.NovemberFirst
{
    public class AllowedCurrenciesResponse
    {
        public string[] FromCurrencies { get; set; }
        public string[] ToCurrencies { get; set; }
    }
}
