/*
 * Binds IElvetixSpeedConsoleService to the base class's Web and Wcf factory pair, so Service
 * invokes whichever factory PreferredClientType selects. Instance is a settable static that is
 * null until assigned.
 */
using Elvetix.Contracts.Services;
using System;

namespace Elvetix.Desktop.WebClient.Legacy.Proxies
{
    public class ElvetixDesktopServiceProxy : ElvetixServiceProxyBase<IElvetixSpeedConsoleService>
    {
        public static ElvetixDesktopServiceProxy Instance { get; set; }

        public ElvetixDesktopServiceProxy(Func<IElvetixSpeedConsoleService> webClientHandler,
                                   Func<IElvetixSpeedConsoleService> wcfClientHandler) : base(webClientHandler, wcfClientHandler)
        { }
    }
}
