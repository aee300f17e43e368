/*
 * Gives the kiosk print agent service interface a proxy whose constructor registers a web factory
 * and a WCF factory with the base class. Service then invokes the one PreferredClientType names,
 * and the static Instance is null until assigned.
 */
using Elvetix.Contracts.Services;
using System;

namespace Elvetix.Desktop.WebClient.Legacy.Proxies
{
    public class ElvetixKioskPrintAgentServiceProxy : ElvetixServiceProxyBase<IElvetixKioskPrintAgentService>
    {
        public static ElvetixKioskPrintAgentServiceProxy Instance { get; set; }

        public ElvetixKioskPrintAgentServiceProxy(Func<IElvetixKioskPrintAgentService> webClientHandler,
                                                Func<IElvetixKioskPrintAgentService> wcfClientHandler) : base(webClientHandler, wcfClientHandler)
        {  }
    }
}
