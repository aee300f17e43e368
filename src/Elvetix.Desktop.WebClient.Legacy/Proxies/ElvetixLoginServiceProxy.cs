/*
 * Registers the web and WCF factories for the login data service with the base class, so
 * PreferredClientType picks which one Service invokes. Instance starts null.
 */
using Elvetix.Contracts.Services;
using System;

namespace Elvetix.Desktop.WebClient.Legacy.Proxies
{
    public class ElvetixLoginServiceProxy : ElvetixServiceProxyBase<IElvetixLoginDataService>
    {
        public static ElvetixLoginServiceProxy Instance { get; set; }

        public ElvetixLoginServiceProxy(Func<IElvetixLoginDataService> webClientHandler,
                                   Func<IElvetixLoginDataService> wcfClientHandler) : base(webClientHandler, wcfClientHandler)
        { }
    }
}
