/*
 * Three access levels numbered 0 to 2; AllowAny is the zero default.
 */
namespace Elvetix.Core.Configuration.Settings
{
    public enum MobileConfigurationAccessType
    {
        AllowAny = 0,
        ViewOnly = 1,
        NoEdit = 2,
    }
}
