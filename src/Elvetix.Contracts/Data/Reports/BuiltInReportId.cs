/*
 * Negative IDs mark built-in reports, and zero means none.
 */
namespace Elvetix.Contracts.Data.Reports
{
    public enum BuiltInReportId
    {
        None = 0,
        Manifest = -1,
        Asset = -2
    }
}
