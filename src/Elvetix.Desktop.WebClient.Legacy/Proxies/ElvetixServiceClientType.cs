/*
 * Names the two kinds of service client, Wcf and Web.
 */
namespace Elvetix.Desktop.WebClient.Legacy.Proxies
{
    public enum ElvetixServiceClientType
    {
        Wcf,
        Web
    }
}
