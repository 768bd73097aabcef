/*
 * Identifies the external system an integration connects to; the values run from 2 to 13 without
 * gaps.
 */
namespace Syveza.BFOnline.Library.Enums
{
    public enum IntegrationType
    {
        ECONOMIC = 2,
        UNICONTA = 3,
        VISMA_NET = 4,
        ORDRESTYRING = 5,
        DATALOEN = 6,
        ZENEGY = 7,
        NOVEMBERFIRST = 8,
        SAPB1 = 9,
        MINUBA = 10,
        MICROBIZZ = 11,
        BUSINESSCENTRAL = 12,
        WINFINANS = 13
    }
}
