/*
 * Writes an indented ASCII XML file whose wap-provisioningdoc root holds one CertificateStore
 * characteristic, and each WriteCertificate call adds a certificate entry inside it. The
 * constructor leaves both outer elements open, so Close must follow the last certificate.
 */
using System;
using System.Text;
using System.Xml;
using System.Security.Cryptography.X509Certificates;

namespace TalriTia.Core.Web
{
	/// <summary>
	/// Outputs the certificates in the XML format that the WAP device accepts for
	/// importing certs into the device.
	/// </summary>
	public class WapCertXmlWriter
	{
		private XmlTextWriter xw;
		private string _filename;

		public WapCertXmlWriter(string filename)
		{
			_filename = filename;

			xw = new XmlTextWriter(filename, Encoding.ASCII);
			xw.Formatting = System.Xml.Formatting.Indented;
			xw.Indentation = 2;

			xw.WriteStartElement("wap-provisioningdoc");

			xw.WriteStartElement("characteristic");
			xw.WriteAttributeString("type", "CertificateStore");
		}

		public void WriteCertificate(CertificateType type, X509Certificate cert)
		{
			string sThumbprint = cert.GetCertHashString();
			string base64cert = Convert.ToBase64String(cert.GetRawCertData());

			xw.WriteComment(SslCertUtil.GetFriendlyName(cert.Subject));

			xw.WriteStartElement("characteristic");
			string sType;

			// Only Root maps to ROOT; leaf and intermediate certificates both become CA.
			if (type == CertificateType.Root)
			{
				sType = "ROOT";
			}
			else
			{
				sType = "CA";
			}

			xw.WriteAttributeString("type", sType);

			xw.WriteStartElement("characteristic");
			// The thumbprint hex string names the inner characteristic, which carries the base64
			// raw certificate as its EncodedCertificate parm.
			xw.WriteAttributeString("type", sThumbprint);

			xw.WriteStartElement("parm");
			xw.WriteAttributeString("name", "EncodedCertificate");
			xw.WriteAttributeString("value", base64cert);
			xw.WriteEndElement();

			xw.WriteEndElement();

			xw.WriteEndElement();
		}

		public void Close()
		{
			// Ends the CertificateStore characteristic, then the root element the constructor
			// opened, before closing the file.
			xw.WriteEndElement();

			xw.WriteEndElement();
			xw.Close();
		}

		public string Filename
		{
			get
			{
				return _filename;
			}
		}
	}
}
