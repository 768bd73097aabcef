/*
 * Whether an integration task imports (0) or exports (1).
 */
namespace Syveza.BFOnline.Library.Enums
{
    public enum IntegrationTaskType
    {
        IMPORT = 0,
        EXPORT = 1
    }
}
