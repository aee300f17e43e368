/*
 * Registers the web and WCF factories for the management service with the base class, so Service
 * invokes the one PreferredClientType names. Instance starts null.
 */
using Elvetix.Contracts.Services;
using System;

namespace Elvetix.Desktop.WebClient.Legacy.Proxies
{
    public class ElvetixManagementServiceProxy : ElvetixServiceProxyBase<IElvetixManagementService>
    {
        public static ElvetixManagementServiceProxy Instance { get; set; }

        public ElvetixManagementServiceProxy(Func<IElvetixManagementService> webClientHandler,
                                   Func<IElvetixManagementService> wcfClientHandler) : base(webClientHandler, wcfClientHandler)
        { }
    }
}
