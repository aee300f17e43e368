/*
 * Wraps one LegacyWebClient, created with each instance, and passes request properties to it
 * whenever they are set here.
 */
using Elvetix.Desktop.WebClient.Legacy.Proxies;
using Elvetix.Desktop.WebClient.Proxies.Services;

namespace Elvetix.Desktop.WebClient.Legacy.Clients
{
    public class ElvetixWebClientBase
    {

        #region Properties

        public LegacyWebClient Client { get; private set; } = new LegacyWebClient();

        private ElvetixRequestProperties _properties;
        public ElvetixRequestProperties Properties
        {
            get { return _properties; }
            set
            {
                _properties = value;
                // Mirrors the value into Client; assigning Client.Properties directly leaves this
                // getter returning the older value.
                Client.Properties = _properties;
            }
        }

        #endregion

        #region Constructors

        public ElvetixWebClientBase()
        { }

        #endregion

    }
}
