using System;
using System.Xml;
using Elvetix.Core;


namespace Elvetix.Core.ExternalCarriers
{
	/// <summary>
	/// Provides static methods for reading an xml file that has information about carriers.
	/// </summary>
	[Obsolete("Use carrier url service instead.")]
	public static class ExternalCarrierInfoReader
	{
		//////////////////////////////////////////////////////////////////////
		private static ExternalCarrierInfoCollection _cachedCarriers;


		//////////////////////////////////////////////////////////////////////
		/// <summary>
		/// Reads the carrier information from the embedded "ExternalCarrierShipmentTrackers" resource.
		/// </summary>
		public static ExternalCarrierInfoCollection ReadExternalCarrierInfo()
		{
			// The embedded resource is parsed once and the same collection is shared by every
			// caller. Changes made to it are seen by later calls, and there is no lock around the
			// first load.
			if (_cachedCarriers == null)
			{
				_cachedCarriers = ReadExternalCarrierInfo(Resources.ExternalCarrierShipmentTrackers);
			}

			return _cachedCarriers;
		}


		//////////////////////////////////////////////////////////////////////
		/// <summary>
		/// Reads carrier information from an xml string.
		/// </summary>
		/// <param name="carrierInfoXml">The xml containing carrier information.</param>
		public static ExternalCarrierInfoCollection ReadExternalCarrierInfo(string carrierInfoXml)
		{
			XmlDocument doc = new XmlDocument();
			// Malformed XML throws XmlException.
			doc.LoadXml(carrierInfoXml);
			return ReadExternalCarrierInfo(doc);
		}


		//////////////////////////////////////////////////////////////////////
		/// <summary>
		/// Reads the xml from an XmlDocument containing carrier information.
		/// </summary>
		/// <param name="doc">The XmlDocument containing carrier information.</param>
		public static ExternalCarrierInfoCollection ReadExternalCarrierInfo(XmlDocument doc)
		{
			// This is a relative path from the document node, so externalShipmentTracking must be
			// the root element. Any other root gives an empty collection.
			string xpath = "externalShipmentTracking/tracker";
			XmlNodeList nodes = doc.SelectNodes(xpath);

			ExternalCarrierInfoCollection carrierInfo = new ExternalCarrierInfoCollection();

			foreach (XmlNode node in nodes)
			{
				// The path already selects only tracker elements, so this check never filters
				// anything out.
				if (node.NodeType == XmlNodeType.Element && node.Name.Equals("tracker"))
				{
					carrierInfo.Add(ReadExternalCarrierInfoNode(node));
				}
			}


			return carrierInfo;
		}


		//////////////////////////////////////////////////////////////////////
		private static ExternalCarrierInfo ReadExternalCarrierInfoNode(XmlNode node)
		{
			if (node == null)
			{
				throw new ArgumentNullException("node");
			}

			// A wrong element name is reported as ArgumentNullException, with the message naming
			// the element.
			if (!string.Equals(node.Name, "tracker"))
			{
				throw new ArgumentNullException("Invalid node name: " + node.Name);
			}


			XmlAttribute attr = null;


			//
			// code
			//
			attr = node.Attributes["id"];
			ExternalCarrierInfo info = new ExternalCarrierInfo(attr.Value);

			//
			// name
			//
			attr = node.Attributes["name"];
			info.Name = attr.Value;

			//
			// url
			//
			attr = node.Attributes["url"];
			info.Url = attr.Value;

			return info;
		}
	}
}
