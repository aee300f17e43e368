/*
 * Truncation modes, numbered implicitly, with None as the zero default.
 */
namespace Elvetix.Contracts.Data.Carrier
{
    public enum TruncationType
    {
        None,
        TruncateAll,
        Keep,
        Cut
    }
}
