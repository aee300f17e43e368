/*
 * Reads setting descriptions out of an XML settings map whose root is clientSettings, with setting
 * and settingGroup elements as direct children, each named by a key attribute and optionally a
 * numeric id attribute. The public lookups load the file again on every call, select the same
 * elements through GetClientSettingsNodes, and then either build a dictionary or return the first
 * match, comparing keys without regard to case. ReadSettingDescriptionFromXmlNode builds a full
 * description from one element, reading typeInfo before valueList because list item values are
 * converted to the type the type info names.
 */
using Elvetix.Core.Lexer;
using Elvetix.Core.Utilities;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Xml;

namespace Elvetix.Core.Configuration.Descriptions
{
	public class SettingDescriptionXmlReaderHelper
	{
		/// <summary>
		/// Uses a case-insensitive dictionary, so two keys that differ only in case, like a
		/// repeated key, make Add throw; an element without a defaultValue child maps to an empty
		/// string.
		/// </summary>
		public static Dictionary<string, string> GetDefaultSettings(string settingsMapFilepath)
		{
			XmlDocument settingsMap = new XmlDocument();
			settingsMap.Load(settingsMapFilepath);

			XmlNodeList arNodes = GetClientSettingsNodes(settingsMap);

			Dictionary<string, string> defaultSettings = new Dictionary<string, string>(arNodes.Count, StringComparer.OrdinalIgnoreCase);
			foreach (XmlNode node in arNodes)
			{
				defaultSettings.Add(ReadKeyFromNode(node), ReadDefaultValueFromNode(node));
			}

			return defaultSettings;
		}

		public static string GetDefaultValueByKey(string settingsMapFilepath, string keyName)
		{
			return GetDefaultValueByKey(settingsMapFilepath, keyName, null);
		}

		/// <summary>
		/// Returns the first element whose key matches, ignoring case. The fallback is returned
		/// only when no key matches: a matched element with no defaultValue child yields an empty
		/// string, not the fallback.
		/// </summary>
		public static string GetDefaultValueByKey(string settingsMapFilepath, string keyName, string defaultValue)
		{
			XmlDocument settingsMap = new XmlDocument();
			settingsMap.Load(settingsMapFilepath);

			XmlNodeList arNodes = GetClientSettingsNodes(settingsMap);
			foreach (XmlNode node in arNodes)
			{
				string keyNameCandidate = ReadKeyFromNode(node);
				if (keyNameCandidate != null && keyNameCandidate.Equals(keyName, StringComparison.OrdinalIgnoreCase))
				{
					return ReadDefaultValueFromNode(node);
				}
			}

			return defaultValue;
		}

		// Gets the IDs and the corresponding Keynames
		public static Dictionary<int, string> GetIDKeyNames(string settingsMapFilepath)
		{
			XmlDocument settingsMap = new XmlDocument();
			settingsMap.Load(settingsMapFilepath);

			XmlNodeList arNodes = GetClientSettingsNodes(settingsMap);

			// Elements without an id attribute are left out; a repeated id makes Add throw, and an
			// id that is not an integer throws from Convert.ToInt32.
			Dictionary<int, string> idKeyNames = new Dictionary<int, string>(arNodes.Count);
			foreach (XmlNode node in arNodes)
			{
				int? id = ReadIDFromNode(node);
				if (id != null)
				{
					idKeyNames.Add((int)id, ReadKeyFromNode(node));
				}
			}

			return idKeyNames;
		}

		public static string GetKeyNameByID(string settingsMapFilepath, int id)
		{
			return GetKeyNameByID(settingsMapFilepath, id, null);
		}

		// Gets the Keyname from the ID
		public static string GetKeyNameByID(string settingsMapFilepath, int id, string defaultValue)
		{
			XmlDocument settingsMap = new XmlDocument();
			settingsMap.Load(settingsMapFilepath);

			XmlNodeList arNodes = GetClientSettingsNodes(settingsMap);
			foreach (XmlNode node in arNodes)
			{
				int? id_Loop = ReadIDFromNode(node);
				// A null id never equals the searched id, so elements without an id are passed
				// over; the first element with a matching id wins.
				if (id_Loop == id && id_Loop != null)
				{
					return ReadKeyFromNode(node);
				}
			}

			return defaultValue;
		}

		// Gets the descriptions based on the xml file
		public static SettingDescription GetSettingDescriptionByKey(string settingsMapFilepath, string key)
		{
			XmlDocument settingsMap = new XmlDocument();
			settingsMap.Load(settingsMapFilepath);
			XmlNodeList nodes = GetClientSettingsNodes(settingsMap);
			string key_loop = null;
			foreach (XmlNode node in nodes)
			{
				key_loop = ReadKeyFromNode(node);
				if (key_loop != null && key_loop.Equals(key, StringComparison.OrdinalIgnoreCase))
				{
					return ReadSettingDescriptionFromXmlNode(node);
				}
			}
			// No element has the key, so the result is null rather than an exception.
			return null;
		}

		internal static XmlNodeList GetClientSettingsNodes(XmlDocument settingsMap)
		{
			// The union keeps document order and picks only direct children of the root, so
			// settingOverride elements and nested elements are not returned here.
			return settingsMap.SelectNodes("/clientSettings/setting|/clientSettings/settingGroup");
		}

		private static string ReadKeyFromNode(XmlNode node)
		{
			// Every selected element must carry a key attribute; without one the indexer yields
			// null and reading Value throws.
			return node.Attributes["key"].Value;
		}

		private static int? ReadIDFromNode(XmlNode node)
		{
			if (node.Attributes["id"] == null)
				return null;
			return Convert.ToInt32(node.Attributes["id"].Value);
		}

		private static string ReadDefaultValueFromNode(XmlNode node)
		{
			// A missing defaultValue child gives an empty string, unlike the other child values
			// read through GetNodeValue, which give null.
			return GetNodeValue(node, "defaultValue", "");
		}

		internal static string GetParentMapName(XmlTextReader reader, string rootElementName)
		{
			// Advances the reader to the first element with exactly this name, compared
			// case-sensitively, and returns its parent attribute, or null if the attribute is
			// absent or the document ends first; the reader is left on that element.
			while (reader.Read())
			{
				if (reader.NodeType == XmlNodeType.Element)
				{
					if (reader.Name.Equals(rootElementName))
					{
						return reader.GetAttribute("parent");
					}
				}
			}
			return null;
		}

		internal static SettingDescription ReadSettingDescriptionFromXmlNode(XmlNode node)
		{
			SettingDescription desc;
			// The element name picks the description kind; any other name throws.
			if (node.Name.Equals("setting"))
				desc = new SettingDescription();
			else if (node.Name.Equals("settingGroup"))
				desc = new SettingGroupDescription();
			else if (node.Name.Equals("settingOverride"))
				desc = new SettingDescriptionOverride();
			else
				throw new ArgumentNullException("Unsupported setting description type. " + node.Name);

			XmlNode tempNode = null;

			desc.Key = ReadKeyFromNode(node);
			desc.ID = ReadIDFromNode(node);
			// Overrides skip the type attribute, so their ValueType keeps its constructed default;
			// the other kinds must carry one naming a SettingValueType member, matched ignoring
			// case.
			if (!(desc is SettingDescriptionOverride))
				desc.ValueType = (SettingValueType)Enum.Parse(typeof(SettingValueType), node.Attributes["type"].Value.ToString(), true);

			if (node.Attributes["supportedClients"] != null)
			{
				string supportedClients = node.Attributes["supportedClients"].Value;
				if (supportedClients != null)
				{
					// Example: A||B| splits into A and B, since empty entries are dropped.
					string[] arSupportedClients = supportedClients.Split(new char[] { '|' }, StringSplitOptions.RemoveEmptyEntries);
					desc.SupportedClients = arSupportedClients;
				}
			}

			// A missing friendlyName, groupName or description child leaves that value null;
			// further down, an obsolete child counts only by being present, so even an empty one
			// marks the setting obsolete.
			desc.DefaultValue = ReadDefaultValueFromNode(node);
			desc.FriendlyName = GetNodeValue(node, "friendlyName");
			desc.GroupName = GetNodeValue(node, "groupName");
			desc.Description = GetNodeValue(node, "description");

			if (node.Attributes["nullable"] != null)
				desc.Nullable = Convert2.ToBoolean(node.Attributes["nullable"].Value);
			if (node.Attributes["hidden"] != null)
				desc.Hidden = Convert2.ToBoolean(node.Attributes["hidden"].Value);

			if (desc is SettingGroupDescription)
			{
				SettingGroupDescription groupDesc = (SettingGroupDescription)(object)desc;
				// A group must carry a groupType attribute naming a SettingGroupType member,
				// matched ignoring case.
				groupDesc.GroupType = (SettingGroupType)Enum.Parse(typeof(SettingGroupType), node.Attributes["groupType"].Value, true);
				groupDesc.GroupDescription = GetNodeValue(node, "groupDescription", null);
			}

			// Obsolete, NullValueDisplayText
			desc.IsObsolete = (GetNodeValue(node, "obsolete", null) != null);
			desc.NullValueDisplayText = (GetNodeValue(node, "nullValueDisplay", null));

			// type info
			tempNode = node.SelectSingleNode("./typeInfo");
			if (tempNode != null)
			{
				// A typeInfo element with none of the known children yields null, which TypeInfo
				// turns into type None.
				desc.TypeInfo = new TypeInfo(ReadTypeInfoNode(tempNode));
			}

			tempNode = node.SelectSingleNode("./valueList");
			if (tempNode != null)
			{
				// For a List setting the items take the list's element type, which needs the
				// typeInfo with a listType read above; otherwise the setting's own type is used.
				desc.PreDefinedValueList = ReadValueListFromXmlNode(tempNode, desc.ValueType == SettingValueType.List ? desc.TypeInfo.ListType.ValueType : desc.ValueType);
			}

			return desc;
		}

		internal static ValueList ReadValueListFromXmlNode(XmlNode valueListNode, SettingValueType valueType)
		{
			ValueList valueList = new ValueList();

			// valueList attributes
			XmlAttribute attribute = valueListNode.Attributes["allowUserDefined"];
			if (attribute != null)
			{
				valueList.AllowUserDefinedValues = Convert2.ToBoolean(attribute.Value, false);
			}

			attribute = valueListNode.Attributes["specialValueListType"];
			if (attribute != null)
			{
				SpecialValueListType specialValueListType = SpecialValueListType.None;
				if (Enum.IsDefined(typeof(SpecialValueListType), attribute.Value))
				{
					specialValueListType = (SpecialValueListType)Enum.Parse(typeof(SpecialValueListType), attribute.Value, true);
				}
				// An unrecognised name leaves specialValueListType as the value TryParse writes on
				// failure, rather than the result of the Enum.Parse above.
				EnumEx.TryParse(attribute.Value, true, out specialValueListType);
				valueList.SpecialValueListType = specialValueListType;
			}

			attribute = valueListNode.Attributes["specialValueListArg"];
			if (attribute != null)
				valueList.SpecialValueListArg = attribute.Value;

			attribute = valueListNode.Attributes["specialValueListArg2"];
			if (attribute != null)
				valueList.SpecialValueListArg2 = attribute.Value;

			attribute = valueListNode.Attributes["nullValueDisplay"];
			if (attribute != null)
				valueList.NullValueDisplay = attribute.Value;

			// iterate over valueListItem nodes
			string displayText;
			string value;
			string description = null;

			// Only element children count; comments and whitespace are skipped, and element names
			// other than the two below are ignored.
			foreach (XmlNode valueListItemNode in valueListNode.ChildNodes)
			{
				// Must be element node to proceed!
				if (valueListItemNode.NodeType != XmlNodeType.Element)
					continue;

				// valueListItem
				if (string.Equals(valueListItemNode.Name, "valueListItem"))
				{
					// display and value attributes are required; the shared description variable
					// is cleared per item so one item's text never carries over to the next.
					displayText = valueListItemNode.Attributes["display"].Value;
					value = valueListItemNode.Attributes["value"].Value;

					// optional
					description = null;
					if (valueListItemNode.Attributes["description"] != null)
						description = valueListItemNode.Attributes["description"].Value;

					string groupName = null;
					if (valueListItemNode.Attributes["group"] != null)
						groupName = valueListItemNode.Attributes["group"].Value;

					// The value text is converted to the setting type; for an Int32 setting, value
					// 42 becomes the int 42.
					ValueListItem listItem = new ValueListItem(displayText, ConvertToSettingType(valueType, value));
					listItem.Description = description;
					listItem.Group = groupName;

					valueList.Add(listItem);
				}

				// valueListItemEnumeration
				else if (string.Equals(valueListItemNode.Name, "valueListItemEnumeration"))
				{
					displayText = valueListItemNode.Attributes["display"].Value;
					value = valueListItemNode.Attributes["value"].Value;
					string enumerationTypeStr = valueListItemNode.Attributes["type"].Value;

					// Enumeration items keep their value as raw text; an unrecognised type name
					// leaves EnumerationType at its default, since the result of
					// SetEnumerationType is not checked.
					ValueListItemEnumeration enumerationItem = new ValueListItemEnumeration(displayText, value);
					enumerationItem.SetEnumerationType(enumerationTypeStr);

					valueList.Add(enumerationItem);
				}
			}

			return valueList;
		}

		internal static object ReadTypeInfoNode(XmlNode typeInfoNode)
		{
			// Checked in a fixed order: numeric range (portRange included), then list, then
			// string; the first kind present wins and the rest are not read.
			object typeInfo = ReadNumericRangeType(typeInfoNode);
			if (typeInfo != null)
				return typeInfo;

			typeInfo = ReadListType(typeInfoNode);
			if (typeInfo != null)
				return typeInfo;

			typeInfo = ReadStringType(typeInfoNode);
			if (typeInfo != null)
				return typeInfo;

			return null;
		}

		internal static NumericRangeType ReadNumericRangeType(XmlNode typeInfoNode)
		{
			// if portRange, return portRange. It inherits all the same properties as other numeric
			XmlNode tempNode = typeInfoNode.SelectSingleNode("./portRange");
			// portRange wins over numericRange and returns a PortRange without reading any
			// attributes from the element.
			if (tempNode != null)
			{
				return new PortRange();
			}

			tempNode = typeInfoNode.SelectSingleNode("./numericRange");
			if (tempNode == null)
				return null;

			// min and max are required and parsed with the invariant culture, so 0.5 reads the
			// same on every locale.
			NumericRangeType numericRangeType = new NumericRangeType();

			// mimnimum
			numericRangeType.MinValue = Convert.ToDouble(tempNode.Attributes["min"].Value, CultureInfo.InvariantCulture);

			// maximum
			numericRangeType.MaxValue = Convert.ToDouble(tempNode.Attributes["max"].Value, CultureInfo.InvariantCulture);

			// value type
			XmlAttribute attribute = tempNode.Attributes["valueType"];
			if (attribute != null)
				numericRangeType.ValueType = (NumericRangeType.RangeValueType)Enum.Parse(typeof(NumericRangeType.RangeValueType), attribute.Value, true);

			// increment
			attribute = tempNode.Attributes["increment"];
			if (attribute != null)
				numericRangeType.Increment = Convert.ToDouble(attribute.Value, CultureInfo.InvariantCulture);

			return numericRangeType;
		}

		internal static StringType ReadStringType(XmlNode typeInfoNode)
		{
			XmlNode stringTypeNode = typeInfoNode.SelectSingleNode("./stringType");
			if (stringTypeNode == null)
				return null;

			StringType stringType = new StringType();

			XmlAttribute attribute = stringTypeNode.Attributes["textFormat"];
			if (attribute != null)
				stringType.TextFormat = attribute.Value;

			attribute = stringTypeNode.Attributes["maxLength"];
			if (attribute != null)
				stringType.MaxLength = Convert.ToInt32(attribute.Value);

			// Unlike the other flags, multiline goes through Convert.ToBoolean, which accepts only
			// true or false, ignoring case and surrounding spaces, and throws on anything else,
			// such as 1.
			attribute = stringTypeNode.Attributes["multiline"];
			if (attribute != null)
				stringType.Multiline = Convert.ToBoolean(attribute.Value);

			return stringType;
		}

		internal static ListType ReadListType(XmlNode typeInfoNode)
		{
			XmlNode listTypeNode = typeInfoNode.SelectSingleNode("./listType");
			if (listTypeNode == null)
				return null;

			ListType listType = new ListType();
			// The type attribute is required and names the element type of the list items, matched
			// ignoring case.
			listType.ValueType = (SettingValueType)Enum.Parse(typeof(SettingValueType), listTypeNode.Attributes["type"].Value, true);

			XmlAttribute attribute = null;
			attribute = listTypeNode.Attributes["separator"];
			if (attribute != null)
				listType.Separator = attribute.Value;

			attribute = listTypeNode.Attributes["maxItems"];
			if (attribute != null)
				listType.MaxItems = Convert.ToInt32(attribute.Value);

			attribute = listTypeNode.Attributes["ignoreSeparatorWhitespace"];
			if (attribute != null)
				listType.IgnoreSeparatorWhitespace = Convert2.ToBoolean(attribute.Value);

			attribute = listTypeNode.Attributes["allowBlankEntry"];
			if (attribute != null)
				listType.AllowBlankEntry = Convert2.ToBoolean(attribute.Value);

			attribute = listTypeNode.Attributes["itemName"];
			if (attribute != null)
				listType.ItemName = attribute.Value;

			attribute = listTypeNode.Attributes["allowDups"];
			if (attribute != null)
				listType.AllowDuplicates = Convert2.ToBoolean(attribute.Value);

			return listType;
		}

		private static string GetNodeValue(XmlNode parentNode, string elementName)
		{
			return GetNodeValue(parentNode, elementName, null);
		}

		private static string GetNodeValue(XmlNode parentNode, string elementName, string defaultValue)
		{
			// Only the first direct child of that name is read; an empty element gives an empty
			// string rather than the default.
			XmlNode node = parentNode.SelectSingleNode("./" + elementName);
			if (node == null)
				return defaultValue;

			return node.InnerText;
		}

		private static object ConvertToSettingType(SettingValueType valueType, string value)
		{
			// String, HighlightRules and Recipient keep the text, while Boolean and Int32 convert
			// it; any other type throws, so a value list on a setting of another type fails while
			// loading.
			switch (valueType)
			{
				case SettingValueType.String:
				case SettingValueType.HighlightRules:
				case SettingValueType.Recipient:
					return value;
				case SettingValueType.Boolean:
					return Convert2.ToBoolean(value);
				case SettingValueType.Int32:
					return Convert.ToInt32(value);
			}

			throw new NotSupportedException("The setting type is not supported: " + valueType.ToString());
		}
	}
}
