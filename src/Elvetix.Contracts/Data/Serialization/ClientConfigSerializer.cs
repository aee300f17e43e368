/*
 * Exports client configuration records to indented UTF-16 XML and imports them back. The output
 * has a clientSettings root marked ver="2" and one setting element per record, with key and value
 * attributes and a varId attribute only when the record has one. Each entry point has a file-path
 * overload that delegates to the stream or document overload. Import reads each
 * clientSettings/setting element back into a record.
 */
using Elvetix.Contracts.Data.DatabaseObjects;
using System;
using System.IO;
using System.Xml;
using System.Collections.Generic;
using System.Text;

namespace Elvetix.Contracts.Data.Serialization
{
    public static class ClientConfigSerializer
    {
        public static void Export(ClientConfigRecord[] clientConfig, string filepath)
        {
            // FileMode.Create replaces any existing file at the path.
            using (var fs = new FileStream(filepath, FileMode.Create))
                Export(clientConfig, fs);
        }

        public static void Export(ClientConfigRecord[] clientConfig, Stream stream)
        {
            // Disposing an XmlTextWriter also closes the stream it writes to, so the caller's
            // stream cannot be used after this call.
            using (var xml = new XmlTextWriter(stream, Encoding.Unicode) { Formatting = Formatting.Indented })
            {
                xml.WriteStartElement("clientSettings");
                xml.WriteAttributeString("ver", "2");
                foreach (var setting in clientConfig)
                {
                    xml.WriteStartElement("setting");
                    xml.WriteAttributeString("key", setting.Key);
                    xml.WriteAttributeString("value", setting.Value);
                    // A record with a null VarId gets no varId attribute, which Import reads back
                    // as null.
                    if (setting.VarId != null)
                        xml.WriteAttributeString("varId", setting.VarId.Value.ToString());


                    xml.WriteEndElement();
                }
                xml.WriteEndElement();
            }
        }

        public static ClientConfigRecord[] Import(string clientConfigExport)
        {
            var doc = new XmlDocument();
            // With no resolver, the document does not fetch external DTDs or entities while
            // loading.
            doc.XmlResolver = null;

            doc.Load(clientConfigExport);

            return Import(doc);
        }

        public static ClientConfigRecord[] Import(XmlDocument doc)
        {
            // The path is relative to the document node, so only setting elements directly under a
            // clientSettings root are read.
            var path = "clientSettings/setting";

            var settings = new List<ClientConfigRecord>();

            foreach (XmlNode node in doc.SelectNodes(path))
            {
                var setting = new ClientConfigRecord();
                // A setting element without a key or value attribute makes this indexer return
                // null and the access throw NullReferenceException.
                setting.Key = node.Attributes["key"].Value;
                setting.Value = node.Attributes["value"].Value;
                var varIdAttribute = node.Attributes["varId"];
                if (varIdAttribute != null)
                    setting.VarId = Convert.ToInt32(varIdAttribute.Value);

                settings.Add(setting);
            }

            return settings.ToArray();
        }
    }
}
