/*
 * Document kinds for an integration; no member has the value 2 or 3.
 */
namespace Syveza.BFOnline.Library.Enums
{
    public enum IntegrationDocumentType
    {
        INVOICE = 0,
        EXPENSE = 1,
        MILEAGE = 4,
        MATCH = 5,
        SALESORDER = 6
    }
}
