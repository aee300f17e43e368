/*
 * Wraps remoting configuration XML nodes as typed objects that read and write the wrapped XmlNode
 * directly. ChannelEntry builds its client sink provider list from its node on first read,
 * TcpChannelEntry maps a port attribute on the same node to an int, and each list class binds a
 * typed XmlDocNodeList to a parent node.
 */
using System.Xml;

namespace TalriTia.Windows.Runtime.Remoting.Configuration
{
    public class ChannelEntry : XmlNodeWrapperBase
    {
        ClientSinkProviders _lsClientSinkProviders;

        internal ChannelEntry(XmlNode node) : base(node) { }

        public ClientSinkProviders ClientSinkProviders
        {
            get
            {
                // Built on the first read and cached in the field, so every later read returns the
                // same list instance.
                if (_lsClientSinkProviders == null)
                {
                    _lsClientSinkProviders = RemotingConfigFileParser.GetClientSinkProviders(_node);
                }
                return _lsClientSinkProviders;
            }
        }
    }

    public class TcpChannelEntry : ChannelEntry
    {
        internal TcpChannelEntry(XmlNode node) : base(node) { }


        public int Port
        {
            get
            {
                // A missing port attribute falls back to "0" and gives 0; a value that is not a
                // decimal integer makes Convert.ToInt32 throw FormatException.
                return System.Convert.ToInt32( RemotingConfigFileParser.GetAttributeValue(_node, "port", "0"));
            }

            set
            {
                // Stored as the decimal string of the value, e.g. 8085 becomes "8085", so the
                // getter reads it back unchanged.
                RemotingConfigFileParser.SetAttributeValue(_node, "port", value.ToString());
            }
        }
    }

    public class ClientWellKnownEntryList : XmlDocNodeList<ClientWellKnownEntry>
    {
        internal ClientWellKnownEntryList(XmlNode parentNode) : base(parentNode) { }
    }

    public class ClientSinkProviders : XmlDocNodeList<SinkProviderEntry>
    {
        internal ClientSinkProviders(XmlNode parentNode) : base(parentNode) { }
    }

    public class ChannelEntryList : XmlDocNodeList<ChannelEntry>
    {
        internal ChannelEntryList(XmlNode parentNode) : base(parentNode) { }
    }

    public class LifeTimeEntry
    {

    }
}
