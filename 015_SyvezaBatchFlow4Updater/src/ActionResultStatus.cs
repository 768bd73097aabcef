/*
 * Numeric result codes for custom actions, running from success at 0 to an ownership failure at 7.
 */
namespace Syveza.BatchFlow4.Updater
{
    /// <summary>
    /// ActionResultStatus (CustomAction result codes).
    /// </summary>
    public enum ActionResultStatus
    {
        Ok = 0,
        Created = 1,
        Updated = 2,
        NotFound = 3,
        Deleted = 4,
        NothingModified = 5,
        Error = 6,
        NotTheOwner = 7,
    }
}
