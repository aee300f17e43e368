/*
 * Lists the authentication modes; IntraAuth is an alias with the same underlying value as
 * ElvetixAuth.
 */
namespace Elvetix.Desktop.WebClient
{
    public enum AuthenticationType
    {
        ElvetixAuth,
        Windows,
        IntraAuth = ElvetixAuth
    }
}
