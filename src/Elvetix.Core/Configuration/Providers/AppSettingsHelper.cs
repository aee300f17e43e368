/*
 * Static helpers that read and rewrite XML configuration files. TransformConfigFile runs an XSLT
 * over a config file and writes the result back to the same path.
 * ApplyClickOnceAppSettingsFromAspx collects prefixed HTTP response headers into a dictionary and
 * passes it to SaveAppSettings, which merges the entries as add elements under appSettings. The
 * other methods create empty appSettings or connectionStrings files, find or set add elements in
 * an already loaded XmlDocument, and turn a section's configSource attribute into a path next to
 * the config file.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Xsl;
using System.Xml.XPath;

namespace Elvetix.Core.Configuration.Providers
{
	public static class AppSettingsHelper
	{
		/// <summary>
		/// Only response headers whose names start with this prefix, compared ignoring case, carry
		/// settings. The rest of the header name is the setting key, so a header named prefix +
		/// "Theme" gives the key "Theme".
		/// </summary>
		private const string APP_SETTING_PREFIX = "X-BRIVOBEX-APPSETTING_";

		/// <summary>
		/// Returns true after the transform output has replaced configFilePath. Returns false only
		/// when a WebException with an HTTP 404 protocol error reaches the catch, for example while
		/// the stylesheet URI is loaded. Every other failure is rethrown.
		/// </summary>
		public static bool TransformConfigFile(string configFilePath, string transformFileUri)
		{
			try
			{

				XslCompiledTransform xsl = new XslCompiledTransform();
				xsl.Load(transformFileUri);

				XPathDocument doc = new XPathDocument(configFilePath);
				XmlWriterSettings settings = new XmlWriterSettings();
				settings.Indent = true;
				settings.NewLineChars = System.Environment.NewLine;
				settings.NewLineHandling = NewLineHandling.Replace;

				// The output is buffered in memory and written to the file only after the whole
				// transform has succeeded, so a transform that throws leaves the original file as
				// it was.
				using (MemoryStream ms = new MemoryStream())
				{
					using (XmlWriter writer = XmlWriter.Create(ms, settings))
					{						
						xsl.Transform(doc, writer);
						// The flush must come before ms.ToArray(); without it, output still
						// buffered in the writer would be missing from the file.
						writer.Flush();

						// write the contents to the file					
						File.WriteAllBytes(configFilePath, ms.ToArray());
					}						
				}

			}
			catch (Exception ex)
			{
				if (ex is WebException)
				{
					WebException webex = (WebException)ex;
					// Only a 404 from the server counts as "no transform available". Other web
					// errors fall through to the rethrow.
					if ((webex.Status == WebExceptionStatus.ProtocolError) && (((HttpWebResponse)webex.Response).StatusCode == HttpStatusCode.NotFound))
					{
						return false;
					}
				}

				throw;
			}

			return true;
		}

		/// <summary>
		/// Requests appSettingPageUrl and saves the prefixed response headers into configFilepath.
		/// With a non-null validSettingKeys, a header is kept only if its key matches an entry
		/// ignoring case, and the key takes that entry's spelling. With null, every prefixed header
		/// is kept. Returns true after the save, including when no header matched, because
		/// SaveAppSettings then leaves the file untouched. Returns false when the request raises a
		/// WebException. Other exceptions propagate.
		/// </summary>
		public static bool ApplyClickOnceAppSettingsFromAspx(string configFilepath, string appSettingPageUrl, string[] validSettingKeys)
		{
			HttpWebRequest webRequest = (HttpWebRequest)WebRequest.Create(appSettingPageUrl);
			try
			{
				WebResponse webResponse = webRequest.GetResponse();
				string[] headers = webResponse.Headers.AllKeys;

				Dictionary<string, string> settings = new Dictionary<string, string>();
				foreach (string header in headers)
				{
					if (header != null)
					{
						if (header.StartsWith(APP_SETTING_PREFIX, StringComparison.OrdinalIgnoreCase))
						{
							string key = header.Substring(APP_SETTING_PREFIX.Length);
							if (validSettingKeys != null)
							{
								bool isValidSetting = false;
								foreach (string validSettingKey in validSettingKeys)
								{
									if (string.Equals(validSettingKey, key, StringComparison.OrdinalIgnoreCase))
									{
										// Keys are normalised to the listed spelling, so headers
										// ending in "theme" and "THEME" both land in the one
										// dictionary entry "Theme".
										key = validSettingKey;
										isValidSetting = true;
										break;
									}
								}
								if (!isValidSetting)
								{
									continue;
								}
							}
							
							// When two headers map to the same key, the header that comes later in
							// AllKeys supplies the value.
							if (settings.ContainsKey(key))
							{
								settings[key] = webResponse.Headers[header];
							}
							else
							{
								settings.Add(key, webResponse.Headers[header]);
							}
						}						
					}
				}

				SaveAppSettings(configFilepath, settings);
				return true;							
			}			
			catch (WebException webex)
			{
				if (webex.Status == WebExceptionStatus.ProtocolError)
				{
					HttpWebResponse response = (HttpWebResponse)webex.Response;					
					HttpStatusCode status = response.StatusCode;
					
				}
			}


			return false;
		}

		
		/// <summary>
		/// Merges settings into the first appSettings element of an existing config file and saves
		/// the file. If settings is null or empty, the file is never loaded or written. Each key is
		/// compared, ignoring case, with the key attribute of every element child. A match has its
		/// value attribute overwritten; otherwise a new add element is appended. Every element
		/// child of appSettings must carry a key attribute, because its Value is read directly.
		/// </summary>
		public static void SaveAppSettings(string configFilepath, IDictionary<string, string> settings)
		{
			if (settings != null)
			{
				// load the config file
				if (settings.Count > 0)
				{
					// load the config as an xml doc
					XmlDocument doc = new XmlDocument();
					doc.Load(configFilepath);

					// find the app settings node, adding it under the root when the file has none
					XmlNode node = doc.SelectSingleNode("//appSettings");
					if (node == null)
						node = doc.DocumentElement.AppendChild(doc.CreateElement("appSettings"));

					// update the app settings nodes
					foreach (var setting in settings)
					{
						XmlElement found = null;
						// The loop has no break, so when several children match, the last matching
						// child is the one updated.
						foreach (XmlNode child in node.ChildNodes)
						{
							if (child.NodeType == XmlNodeType.Element)
							{
								if (string.Equals(child.Attributes["key"].Value, setting.Key, StringComparison.OrdinalIgnoreCase))
								{
									found = child as XmlElement;
								}
							}
						}
						if (found != null)
						{
							found.SetAttribute("value", setting.Value);
						}
						else
						{
							found = doc.CreateElement("add");
				
							found.SetAttribute("key", setting.Key);
							found.SetAttribute("value", setting.Value);
							node.AppendChild(found);
						}
						
					}					

					// save it
					doc.Save(configFilepath);
				}

			}
		}

		/// <summary>
		/// Creates or overwrites filepath with an appSettings root that holds one add element per
		/// property. The property name becomes the key and SerializedValue the value. Each
		/// SerializedValue must be a string or null, because of the cast.
		/// </summary>
		public static void WriteNewAppSettingsFile(SettingsPropertyValueCollection propValues, string filepath)
		{
			XmlTextWriter config = new XmlTextWriter(filepath, Encoding.UTF8);
			config.Formatting = Formatting.Indented;
			config.WriteStartDocument();
			config.WriteStartElement("appSettings");
			foreach (SettingsPropertyValue value in propValues)
			{
				config.WriteStartElement("add");
				config.WriteAttributeString("key", value.Property.Name);
				config.WriteAttributeString("value", (string)value.SerializedValue);
				config.WriteEndElement();
			}


			config.Flush();
			config.Close();

		}

		/// <summary>
		/// Appends an add element with key and value attributes to the first appSettings element in
		/// the document and returns that appSettings element, not the new add element. Returns null
		/// and changes nothing when the document has no appSettings.
		/// </summary>
		public static XmlNode AddAppSettingAddNode(XmlDocument appSettingDoc, string key, string value)
		{

			string query = "//appSettings";
			XmlNode appSettingsNode = appSettingDoc.SelectSingleNode(query);

			if (appSettingsNode == null)
			{
				return null;
			}



			XmlElement newNode = appSettingDoc.CreateElement("add");


			XmlAttribute keyNode = appSettingDoc.CreateAttribute("key");
			keyNode.Value = key;

			XmlAttribute valueNode = appSettingDoc.CreateAttribute("value");
			valueNode.Value = value;

			newNode.Attributes.Append(keyNode);
			newNode.Attributes.Append(valueNode);


			appSettingsNode.AppendChild(newNode);

			return appSettingsNode;

		}

		/// <summary>
		/// Returns the first add element under any appSettings whose key attribute equals key, or
		/// null. XPath equality is case-sensitive, unlike the matching in SaveAppSettings.
		/// </summary>
		public static XmlNode GetAppSettingAddNode(XmlDocument appSettingDoc, string key)
		{
			string query = string.Format("//appSettings/add[@key = '{0}']", key);
			return appSettingDoc.SelectSingleNode(query);
		}

		/// <summary>
		/// Same lookup as GetAppSettingAddNode, but returns the value attribute node itself. It is
		/// null when the key or its value attribute is missing.
		/// </summary>
		public static XmlNode GetAppSettingValueNode(XmlDocument appSettingDoc, string key)
		{
			string query = string.Format("//appSettings/add[@key = '{0}']/@value", key);
			return appSettingDoc.SelectSingleNode(query);
		}

		/// <summary>
		/// If an add element for key exists, its value attribute is overwritten and that add
		/// element is returned. Otherwise a new add element is created, and the return value is
		/// whatever AddAppSettingAddNode gives: the appSettings element, or null when the document
		/// has none.
		/// </summary>
		public static XmlNode SetAppSettingValue(XmlDocument appSettingDoc, string key, string value)
		{
			XmlNode addNode = GetAppSettingAddNode(appSettingDoc, key);
			if (addNode == null)
			{
				addNode = AddAppSettingAddNode(appSettingDoc, key, value);
			}
			else
			{
				XmlNode valueNode = addNode.Attributes["value"];
				valueNode.Value = value;
			}

			return addNode;
		}


		/// <summary>
		/// Creates the directory if needed, then writes a file whose only content is an empty
		/// appSettings root. Any existing file at filepath is overwritten.
		/// </summary>
		internal static void CreateEmptyAppSettingFile(string filepath)
		{
			string directory = Path.GetDirectoryName(filepath);

			if (!Directory.Exists(directory))
			{
				Directory.CreateDirectory(directory);
			}

			using (XmlTextWriter config = new XmlTextWriter(filepath, Encoding.UTF8))
			{
				config.Formatting = Formatting.Indented;
				config.WriteStartDocument();
				config.WriteStartElement("appSettings");
				config.WriteEndElement();
				config.WriteEndDocument();
				config.Close();
			}
		}

		public static string GetConnStringsConfigSource(string configFilepath)
		{
			return GetConfigSource(configFilepath, "connectionStrings");
		}

		public static string GetAppSettingsConfigSource(string configFilepath)
		{

			return GetConfigSource(configFilepath, "appSettings");
		}

		/// <summary>
		/// Reads the configSource attribute of the first element named sectionName anywhere in the
		/// file and resolves it against the config file's directory. For example, C:\app\app.config
		/// with configSource="cfg\a.config" gives C:\app\cfg\a.config, while an absolute
		/// configSource comes back unchanged from Path.Combine. Returns null when there is no such
		/// attribute.
		/// </summary>
		public static string GetConfigSource(string configFilepath, string sectionName)
		{

			string query = string.Format("//{0}/@configSource", sectionName);


			XmlDocument doc = new XmlDocument();
			doc.Load(configFilepath);

			XmlNode node = doc.SelectSingleNode(query);
			if (node == null)
			{
				return null;
			}

			string connectionSource = node.Value;

			return Path.Combine(Path.GetDirectoryName(configFilepath), connectionSource);
		}

		/// <summary>
		/// Unlike CreateEmptyAppSettingFile, this leaves an existing file as it is. Otherwise it
		/// creates the directory as needed and writes an empty connectionStrings root.
		/// </summary>
		public static void CreateEmptyConnectionStringFile(string filepath)
		{
			if (File.Exists(filepath))
			{
				return;
			}

			string directory = Path.GetDirectoryName(filepath);

			if (!Directory.Exists(directory))
			{
				Directory.CreateDirectory(directory);
			}

			using (XmlTextWriter config = new XmlTextWriter(filepath, Encoding.UTF8))
			{
				config.Formatting = Formatting.Indented;
				config.WriteStartDocument();
				config.WriteStartElement("connectionStrings");
				config.WriteEndElement();
				config.WriteEndDocument();
				config.Close();
			}
		}
	}
}
