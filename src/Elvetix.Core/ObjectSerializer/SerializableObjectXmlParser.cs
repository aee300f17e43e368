/*
 * Declares two static Parse overloads for serialized objects in XML: one takes an XmlDocument and
 * returns string values, the other takes an XmlNode and returns object values keyed without case.
 */
using System;
using System.Collections.Generic;
using System.Xml;

#pragma warning disable 1591

namespace Elvetix.Core.ObjectSerializer
{
    public static class SerializableObjectXmlParser
    {
        public static Dictionary<string, string> Parse(XmlDocument doc)
        {
            throw new NotImplementedException();
        }

        public static Dictionary<string, object> Parse(XmlNode node)
        {
            var retValue = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

            throw new NotImplementedException();
        }
    }
}
