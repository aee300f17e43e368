/*
 * Registers one factory under both the Web and the Wcf keys, so Service returns that factory's
 * result whatever PreferredClientType says.
 */
using Elvetix.Contracts;
using System;

namespace Elvetix.Desktop.WebClient.Legacy.Proxies
{
    public class ElvetixLoginServiceProxy2 : ElvetixServiceProxyBase<IDesktopLoginService>
    {
        public static ElvetixLoginServiceProxy2 Instance { get; set; }

        public ElvetixLoginServiceProxy2(Func<IDesktopLoginService> webClientHandler) : base(webClientHandler, webClientHandler)
        { }
    }
}
