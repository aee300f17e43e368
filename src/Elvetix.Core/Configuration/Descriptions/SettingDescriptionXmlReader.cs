/*
 * Reads setting descriptions from an XML source one at a time, as an IEnumerator. The document is
 * loaded and queried on the first MoveNext, so ParentElementName must be set before then. Each
 * Current parses its node through SettingDescriptionXmlReaderHelper and caches the result until
 * the next MoveNext. Dispose closes the underlying reader, including a reader or stream passed in
 * by the caller.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml;
using System.IO;

namespace Elvetix.Core.Configuration.Descriptions
{
    public class SettingDescriptionXmlReader : IEnumerator<SettingDescription>, IDisposable
    {
        private TextReader _settingsFile;
        private string _parentElementName;
        public string ParentElementName
        {
            get { return this._parentElementName; }
            set { this._parentElementName = value; }
        }
        private XmlDocument _xmlSettings;
        private XmlNodeList _settingNodes;

        private SettingDescription _setting;

        #region IEnumerator<SettingDescription> Members...

        /// <summary>
        /// Throws InvalidOperationException before the first MoveNext and after the last node. Each
        /// node is parsed once per position, and repeated reads return the same object.
        /// </summary>
        public SettingDescription Current
        {
            get
            {
                if (_index == -1 || _settingNodes == null) { throw new InvalidOperationException(); }
                if (_index >= _settingNodes.Count) { throw new InvalidOperationException(); }
                if (this._setting == null)
                {
                    this._setting = this.ReadSettingFromXmlNode(_settingNodes[_index]);
                }
                return this._setting;
            }
        }

        #endregion

        #region IDisposable Members...

        /// <summary>
        /// Closing a StreamReader also closes the stream it wraps, so streams and buffers handed to
        /// the constructors are closed here too.
        /// </summary>
        public void Dispose()
        {
            if (this._settingsFile != null)
            {
                this._settingsFile.Close();
                this._settingsFile.Dispose();
                this._settingsFile = null;
            }
        }

        #endregion

        #region IEnumerator Members...

        object System.Collections.IEnumerator.Current
        {
            get { return this.Current; }
        }

        public bool MoveNext()
        {
            if (_index == -1 && _xmlSettings == null)
            {
                _xmlSettings = new XmlDocument();
                // With no resolver, Load does not fetch external resources the document refers to,
                // such as a DTD.
                _xmlSettings.XmlResolver = null;
                _xmlSettings.Load(this._settingsFile);

                // Selects the setting, settingGroup and settingOverride elements that are direct
                // children of the root element named by ParentElementName, in document order. With
                // "clientSettings" the query is
                // /clientSettings/setting|/clientSettings/settingGroup|/clientSettings/settingOverride.
                _settingNodes = _xmlSettings.SelectNodes(string.Format(@"/{0}/setting|/{0}/settingGroup|/{0}/settingOverride", this.ParentElementName));
            }
            _index++;
            // Clearing the cache makes the next Current parse the new node.
            _setting = null;


            if (this._index >= this._settingNodes.Count)
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// Only rewinds the position. The loaded document and node list are kept, so enumerating
        /// again does not re-read the source, which may already be closed.
        /// </summary>
        public void Reset()
        {
            _index = -1;
        }
        #endregion
        private int _index = -1;

        #region Construction...
        public SettingDescriptionXmlReader(TextReader settingsTextReader)
        {
            if (settingsTextReader == null) { throw new ArgumentNullException("settingsTextReader"); }
            this._settingsFile = settingsTextReader;
        }

        public SettingDescriptionXmlReader(Stream settingsFileStream)
        {
            if (settingsFileStream == null)
            {
                throw new ArgumentNullException("settingsFileStream");
            }
            // Wrapping every input in a TextReader lets MoveNext load them all the same way. UTF-8
            // applies when the data has no byte order mark.
            this._settingsFile = new StreamReader(settingsFileStream, System.Text.Encoding.UTF8);
        }

        public SettingDescriptionXmlReader(byte[] settingsFileBuffer)
        {
            if (settingsFileBuffer == null) { throw new ArgumentNullException("settingsFileBuffer"); }

            MemoryStream bufferStream = new MemoryStream(settingsFileBuffer);
            this._settingsFile = new StreamReader(bufferStream, System.Text.Encoding.UTF8);
        }

        /// <summary>
        /// The existence check makes a missing file fail with its path in the message. The file is
        /// opened now and stays open until Dispose.
        /// </summary>
        public SettingDescriptionXmlReader(string filepath)
        {
            if (!System.IO.File.Exists(filepath))
            {
                throw new FileNotFoundException("Could not locate file '" + filepath + "'");
            }
            this._settingsFile = new StreamReader(filepath, System.Text.Encoding.UTF8);
        }
        #endregion Construction...

        private SettingDescription ReadSettingFromXmlNode(XmlNode node)
        {
            return SettingDescriptionXmlReaderHelper.ReadSettingDescriptionFromXmlNode(node);
        }

        #region XML...

        private string GetNodeValue(XmlNode parentNode, string elementName)
        {
            return this.GetNodeValue(parentNode, elementName, null);
        }

        /// <summary>
        /// Looks up the first child element with this name and returns its inner text, or
        /// defaultValue when that element is absent.
        /// </summary>
        private string GetNodeValue(XmlNode parentNode, string elementName, string defaultValue)
        {
            XmlNode node = parentNode.SelectSingleNode("./" + elementName);
            if (node == null)
            {
                return defaultValue;
            }
            return node.InnerText;
        }
        #endregion XML...

        #region Value methods...

        /// <summary>
        /// Handles only String, Boolean and Int32; any other type throws NotSupportedException
        /// naming the type.
        /// </summary>
        private object ConvertToSettingType(SettingValueType valueType, string value)
        {
            switch (valueType)
            {
                case SettingValueType.String:
                    return value;

                case SettingValueType.Boolean:
                    return Utilities.Convert2.ToBoolean(value);

                case SettingValueType.Int32:
                    return Convert.ToInt32(value);

                default:
                    throw new NotSupportedException("The setting type is not supported: " + valueType.ToString());
            }
        }
        #endregion Value methods...
    }
}
