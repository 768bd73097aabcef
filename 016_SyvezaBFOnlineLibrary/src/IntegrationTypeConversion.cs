/*
 * Matches IntegrationType's numbers for the names both share, adds NONE as 0 and has no member
 * with the value 8.
 */
namespace Syveza.BFOnline.Library
{
    public enum IntegrationTypeConversion
    {
        NONE = 0,
        ECONOMIC = 2,
        UNICONTA = 3,
        VISMA_NET = 4,
        ORDRESTYRING = 5,
        DATALOEN = 6,
        ZENEGY = 7,
        SAPB1 = 9,
        MINUBA = 10,
        MICROBIZZ = 11,
        BUSINESSCENTRAL = 12,
        WINFINANS = 13,
    }
}
