using System.Xml;

namespace TalriTia.Windows.Runtime.Remoting.Configuration
{
    /// <summary>
    /// Reads and writes the parts of a remoting configuration file (system.runtime.remoting).
    /// </summary>
    public static class RemotingConfigFileParser
    {
        /// <summary>
        /// The providers of a channel element's clientProviders child; empty if it has none.
        /// </summary>
        public static ClientSinkProviders GetClientSinkProviders(XmlNode channelNode)
        {
            return new ClientSinkProviders(channelNode.SelectSingleNode("clientProviders"));
        }

        public static string GetAttributeValue(XmlNode node, string attributeName, string defaultValue)
        {
            XmlAttribute attribute = node.Attributes[attributeName];
            return attribute == null ? defaultValue : attribute.Value;
        }

        public static void SetAttributeValue(XmlNode node, string attributeName, string value)
        {
            XmlAttribute attribute = node.Attributes[attributeName];
            if (attribute == null)
            {
                attribute = node.OwnerDocument.CreateAttribute(attributeName);
                node.Attributes.Append(attribute);
            }
            attribute.Value = value;
        }
    }
}
