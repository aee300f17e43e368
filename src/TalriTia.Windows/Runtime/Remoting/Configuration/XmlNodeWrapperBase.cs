using System;
using System.Collections.Generic;
using System.Reflection;
using System.Xml;

namespace TalriTia.Windows.Runtime.Remoting.Configuration
{
    /// <summary>
    /// Base of the classes that wrap one element of a remoting configuration file.
    /// </summary>
    public abstract class XmlNodeWrapperBase
    {
        protected XmlNode _node;

        protected XmlNodeWrapperBase(XmlNode node)
        {
            _node = node;
        }
    }

    /// <summary>
    /// The element children of a parent node, each wrapped as T; empty when there is no parent.
    /// </summary>
    public class XmlDocNodeList<T> : List<T> where T : XmlNodeWrapperBase
    {
        internal XmlDocNodeList(XmlNode parentNode)
        {
            if (parentNode == null)
                return;
            foreach (XmlNode child in parentNode.ChildNodes)
            {
                if (child.NodeType == XmlNodeType.Element)
                    Add((T)Activator.CreateInstance(typeof(T), BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { child }, null));
            }
        }
    }

    /// <summary>
    /// A wellknown element under client.
    /// </summary>
    public class ClientWellKnownEntry : XmlNodeWrapperBase
    {
        internal ClientWellKnownEntry(XmlNode node) : base(node) { }
    }

    /// <summary>
    /// A formatter or provider element under clientProviders.
    /// </summary>
    public class SinkProviderEntry : XmlNodeWrapperBase
    {
        internal SinkProviderEntry(XmlNode node) : base(node) { }
    }
}
