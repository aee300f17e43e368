/*
 * Builds CellularCarrierCollection instances from the XML carrier list held in the resources,
 * filtering the carrier elements with an XPath query. Each call parses the document anew and
 * returns a new collection, so nothing is cached and callers own the result. Filter values are
 * embedded as XPath string literals, quoted to fit whatever quotes they contain.
 */
using Elvetix.Core.Utilities;
using System;
using System.Xml;

namespace Elvetix.Core.Notifications
{
    public static class CellularCarrierHelper
    {
        public static CellularCarrierCollection GetCarriers()
        {
            return GetCarriersUsingXpath("//carrier");
        }

        public static CellularCarrierCollection GetCarriers(string region)
        {
            return GetCarriersUsingXpath(string.Format("//carrier[region={0}]", ToXpathLiteral(region)));
        }

        public static CellularCarrier GetCarrier(string key)
        {
            // Returns the first carrier with the key in document order, whatever its region, or
            // null when none matches.
            var carriers = GetCarriersUsingXpath(string.Format("//carrier[key={0}]", ToXpathLiteral(key)));

            if (carriers != null && carriers.Count > 0)
                return carriers[0];

            return null;
        }

        /// <summary>
        /// XPath 1.0 literals have no escape sequence, so the quote style is chosen from the
        /// content: abc becomes 'abc', it's becomes "it's", and a'b"c, holding both kinds, becomes
        /// concat('a',"'",'b"c'). Null becomes the empty literal.
        /// </summary>
        static string ToXpathLiteral(string value)
        {
            if (value == null)
                return "''";

            if (!value.Contains("'"))
                return "'" + value + "'";

            if (!value.Contains("\""))
                return "\"" + value + "\"";

            return "concat('" + value.Replace("'", "',\"'\",'") + "')";
        }

        static CellularCarrierCollection GetCarriersUsingXpath(string query)
        {
            var doc = new XmlDocument();
            doc.LoadXml(Resources.CellCarrierEmailToSmsGateways);
            var nodes = doc.SelectNodes(query);

            var carriers = new CellularCarrierCollection();

            foreach (var node in nodes)
            {
                var carrier = ReadCarrierNode((XmlNode)node);
                // Add throws if the query returns two carriers with the same key in one region.
                carriers.Add(carrier);
            }

            return carriers;
        }

        static CellularCarrier ReadCarrierNode(XmlNode node)
        {
            // Name, key, gateway and region are required child elements; priority may be absent or
            // empty, leaving Priority null, and a non-numeric value makes Convert.ToInt32 throw
            // FormatException.
            var provider = new CellularCarrier();

            // Name.
            provider.Name = node.SelectSingleNode("name").InnerText;

            // Key.
            provider.Key = node.SelectSingleNode("key").InnerText;

            // Gateway.
            provider.Gateway = node.SelectSingleNode("gateway").InnerText;

            // Region.
            provider.Region = node.SelectSingleNode("region").InnerText;

            // Priority (optional).
            var priorityNode = node.SelectSingleNode("priority");
            if (priorityNode != null)
            {
                var xmlPriority = priorityNode.InnerText;
                if (!string.IsNullOrEmpty(xmlPriority))
                    provider.Priority = Convert.ToInt32(xmlPriority);
            }

            return provider;
        }
    }
}
