/*
 * Names three login methods numbered 0 to 2; Standard is the default value.
 */
namespace Elvetix.Core.Configuration.Settings
{
    public enum IntraClientLoginMethods
    {
        Standard = 0,
        Inherit = 1,
        ExternalDelegated = 2,
    }
}
