/*
 * Keeps one factory per client type in Services, and Service invokes the factory stored under
 * PreferredClientType on every read. Derived proxies therefore only supply the two factories.
 * InvokeServiceMethod looks up a public method by name on the resolved service's runtime type and
 * calls it through reflection.
 */
using System;
using System.Collections.Generic;

namespace Elvetix.Desktop.WebClient.Legacy.Proxies
{
    public abstract class ElvetixServiceProxyBase<TServiceType>
    {
        public Dictionary<ElvetixServiceClientType, Func<TServiceType>> Services { get; private set; } = new Dictionary<ElvetixServiceClientType, Func<TServiceType>>();

        public ElvetixServiceClientType PreferredClientType { get; set; }
        /// <summary>
        /// A PreferredClientType with no entry in Services throws KeyNotFoundException here.
        /// </summary>
        public TServiceType Service => Services[PreferredClientType].Invoke();

        public ElvetixServiceProxyBase(Func<TServiceType> webClientHandler,
                                   Func<TServiceType> wcfClientHandler)
        {
            Services.Add(ElvetixServiceClientType.Web, webClientHandler);
            Services.Add(ElvetixServiceClientType.Wcf, wcfClientHandler);
        }

        protected object InvokeServiceMethod(string methodName, params object[] args)
        {
            var service = Service;
            // GetMethod throws AmbiguousMatchException when the type has overloads with this name,
            // and it returns null when no such method exists.
            var info = service.GetType().GetMethod(methodName);
            object result = null;

            try
            {
                // Failures inside the called method arrive as TargetInvocationException. The bare
                // throw passes that wrapper on unchanged, so callers find the real error in
                // InnerException.
                result = info.Invoke(service, args);
            }
            catch (Exception ex)
            {
                var exInner = ex.InnerException;
                throw;
            }

            return result;
        }
    }
}
