/*
 * ExportReady, ExportFailed and Exported use the same numbers as in FlowStatus: 10, 11 and 7.
 */
namespace Syveza.BFOnline.Library.Enums
{
    public enum ExportState
    {
        NA = 0,
        ExportReady = 10,
        ExportFailed = 11,
        Exported = 7,
        ReExport = 12,
        Skipped = 13
    }
}
