/*
 * Loads setting description maps from embedded resource text and caches them by name, such as
 * "intra_global" or a client type joined with a settings type. The cache is copy-on-write: readers
 * use whatever dictionary the field holds, without locking. A writer holds one lock, copies the
 * dictionary, adds its entry and swaps the field, so a published dictionary is never changed.
 * ReadMap follows parent links: a description document may name another resource whose entries are
 * loaded into the same map before its own. Connection-string saving, default-value lookup and
 * key-enum mapping share the class.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Xml;
using Elvetix.Core.Configuration.Descriptions;
using Elvetix.Core.Configuration.Settings;

namespace Elvetix.Core.Configuration
{
    public static class SettingHelper
    {
        /// <summary>
        /// Replaced as a whole on each addition and never mutated in place. Entries are never
        /// removed.
        /// </summary>
        private static Dictionary<string, SettingDescriptionsMap> _settingsCache = null;

        static SettingHelper()
        {
            // Ignoring case means "Intra_Global" and "intra_global" share one entry. The copies
            // made in GetOrAddToCache keep the same comparer.
            _settingsCache = new Dictionary<string, SettingDescriptionsMap>(StringComparer.OrdinalIgnoreCase);
        }

        public static void EnsureIntraServiceConnStringFileExists()
        {
        }

        #region GetSettingsDescriptions

        public const string IntraServiceServiceModelConfig = "config/IntraService.serviceModel.config";
        private static object _cacheWriteLock = new object();

        private static bool IsCached(string name)
        {
            return _settingsCache.ContainsKey(name);
        }

        /// <summary>
        /// Double-checked: the first test skips the lock on a hit. The second, under the lock,
        /// stops two threads from both adding the same name. descriptionsFunc runs under the lock.
        /// If it throws, nothing is cached and the exception reaches the caller.
        /// </summary>
        private static SettingDescriptionsMap GetOrAddToCache(string name, Func<SettingDescriptionsMap> descriptionsFunc)
        {
            if (IsCached(name) == false)
            {
                lock (_cacheWriteLock)
                {
                    if (IsCached(name) == false)
                    {
                        var descriptions = descriptionsFunc();
                        var newCache = new Dictionary<string, SettingDescriptionsMap>(StringComparer.OrdinalIgnoreCase);
                        foreach (var cacheItem in _settingsCache)
                        {
                            newCache.Add(cacheItem.Key, cacheItem.Value);
                        }
                        newCache.Add(name, descriptions);
                        // Publishing the finished copy in one reference swap means unlocked
                        // readers see either the old dictionary or the complete new one.
                        Interlocked.Exchange(ref _settingsCache, newCache);
                    }
                }
            }
            // Reads the field again after any swap. The key is present because entries are only
            // ever added.
            return _settingsCache[name];
        }

        public static SettingDescriptionsMap GetGlobalSettingDescriptions()
        {
            return GetOrAddToCache("intra_global", () =>
            {
                return ReadMap(Resources.global_setting_descriptions, "globalSettings");
            });
        }

        public static SettingDescriptionsMap GetProfileSettingDescriptions()
        {
            return GetOrAddToCache("intra_profile", () =>
            {
                return ReadMap(Resources.profile_setting_descriptions, "profileSettings");
            });
        }

        public static SettingDescriptionsMap GetDesktopSettingDescriptions()
        {
            return GetOrAddToCache("desktop_client", () =>
            {
                // The desktop and WinMo maps use the reader-only constructor, so no root element
                // name is set and no parent link is followed.
                using (StringReader reader = new StringReader(Resources.desktop_client_setting_descriptions))
                {
                    return new SettingDescriptionsMap(reader);
                }
            });
        }

        public static SettingDescriptionsMap GetWebClientSettingDescriptions()
        {
            return GetOrAddToCache("web_client", () =>
            {
                return ReadMap(Resources.web_client_setting_descriptions, "clientSettings");
            });
        }

        public static SettingDescriptionsMap GetKioskPrintAgentSettingDescriptions()
        {
            return GetOrAddToCache("kiosk_printagent", () =>
            {
                return ReadMap(Resources.kioskprintagent_client_setting_descriptions, "clientSettings");
            });
        }

        public static SettingDescriptionsMap GetKioskClientSettingDescriptions()
        {
            return GetOrAddToCache("kiosk_client", () =>
            {
                return ReadMap(Resources.kiosk_client_setting_descriptions, "clientSettings");
            });
        }

        public static SettingDescriptionsMap GetWinMoClientSettingDescriptions()
        {
            return GetOrAddToCache("winmo_client", () =>
            {
                using (StringReader reader = new StringReader(Resources.ZenneRixMobileSettingsMap))
                {
                    return new SettingDescriptionsMap(reader);
                }
            });
        }

        /// <summary>
        /// Matches case-insensitively, so "Android" gives Mobile_Android. Any other text gives
        /// Unspecified, and null throws on ToLower.
        /// </summary>
        private static ZenneRixClientType ConvertToClientType(string clientType)
        {
            switch (clientType.ToLower())
            {
                case "android":
                    return ZenneRixClientType.Mobile_Android;

                case "ios":
                    return ZenneRixClientType.Mobile_iOS;
            }
            return ZenneRixClientType.Unspecified;
        }

        /// <summary>
        /// Inverse of ConvertToClientType for the two mobile values. Every other enum value gives
        /// null.
        /// </summary>
        private static string ConvertToSettingsClientType(ZenneRixClientType clientType)
        {
            switch (clientType)
            {
                case ZenneRixClientType.Mobile_Android:
                    return "android";

                case ZenneRixClientType.Mobile_iOS:
                    return "ios";
            }
            return null;
        }

        /// <summary>
        /// settingsType must not be null. It is lowered before use, so "Sort" and "sort" share the
        /// key, for example "Mobile_Android_sort" for an Android client.
        /// </summary>
        public static SettingDescriptionsMap GetSettingDescriptions(ZenneRixClientType clientType, string settingsType)
        {
            settingsType = settingsType.ToLower();
            var clientTypeString = ConvertToSettingsClientType(clientType);
            string cacheKey = clientType.ToString() + "_" + settingsType;

            // An unlocked fast path. Safe to read because the dictionary it sees is never modified
            // after publication.
            if (_settingsCache.ContainsKey(cacheKey))
                return _settingsCache[cacheKey];

            // Only the two mobile client types yield a map. Every other client type returns null.
            switch (clientType)
            {
                case ZenneRixClientType.Mobile_Android:
                case ZenneRixClientType.Mobile_iOS:
                    string txtSettingsList = null;
                    switch (settingsType)
                    {
                        case "receive":
                            txtSettingsList = Resources.mobile_receive_process_setting_descriptions;
                            break;

                        case "sort":
                            txtSettingsList = Resources.mobile_sort_process_setting_descriptions;
                            break;

                        case "pickup":
                            txtSettingsList = Resources.mobile_pickup_process_setting_descriptions;
                            break;

                        case "deliver":
                            txtSettingsList = Resources.mobile_deliver_process_setting_descriptions;
                            break;

                        case "automation":
                            txtSettingsList = Resources.mobile_automation_process_setting_descriptions;
                            break;

                        case "web":
                            txtSettingsList = Resources.mobile_web_process_setting_descriptions;
                            break;

                        case "profile":
                            txtSettingsList = Resources.mobile_client_profile_setting_descriptions;
                            break;

                        // "global" and "device" read the same resource but have different cache
                        // keys. Each is parsed and cached as its own map object.
                        case "global":
                        case "device":
                            txtSettingsList = Resources.mobile_client_global_setting_descriptions;
                            break;

                        default:
                            break;
                    }

                    // An unknown settingsType gives no text, so null is returned and nothing is
                    // cached for that key.
                    if (string.IsNullOrEmpty(txtSettingsList) == false)
                    {
                        // Stored through GetOrAddToCache, which replaces the dictionary as a whole
                        // copy under the write lock.
                        return GetOrAddToCache(cacheKey, () => ReadMap(txtSettingsList, "settings", clientTypeString));
                    }
                    else return null;
            }
            return null;
        }

        private static SettingDescriptionsMap ReadMap(string descriptions, string rootElementName)
        {
            return ReadMap(descriptions, rootElementName, null);
        }

        private static SettingDescriptionsMap ReadMap(string descriptions, string rootElementName, string clientType)
        {
            // The root element name is kept on the map as ParentElementName.
            var map = new SettingDescriptionsMap() { ParentElementName = rootElementName };
            ReadMap(map, descriptions, rootElementName, clientType);
            return map;
        }

        /// <summary>
        /// Recursion runs parent first, so a parent's entries are added to the map before the
        /// child's. Each level is parsed twice: once to find the parent name, once to load the
        /// entries.
        /// </summary>
        private static void ReadMap(SettingDescriptionsMap map, string descriptions, string rootElementName, string clientType)
        {
            //-- check if the descriptions file is extending another file
            string parentMapName = null;
            using (XmlTextReader reader = new XmlTextReader(new StringReader(descriptions)))
            {
                parentMapName = SettingDescriptionXmlReaderHelper.GetParentMapName(reader, rootElementName);
            }
            if (string.IsNullOrEmpty(parentMapName) == false)
            {
                // The parent name must match a non-public static property of Resources exactly.
                // GetProperty compares case-sensitively here.
                var p = typeof(Resources).GetProperty(parentMapName, BindingFlags.NonPublic | BindingFlags.Static);
                if (p != null)
                {
                    var parentDescriptions = (string)p.GetValue(null, null);
                    ReadMap(map, parentDescriptions, rootElementName, clientType);
                }
                else
                {
                    // A parent name with no matching resource aborts the whole load, and the map
                    // is not cached.
                    throw new Exception("Could not find parent map with name: " + parentMapName);
                }
            }

            using (StringReader reader = new StringReader(descriptions))
            {
                var sublist = new SettingDescriptionsMap(reader, rootElementName, clientType);

                //-- merge the loaded list with the original
                map.AddRange(sublist);
            }
        }

        #endregion GetSettingsDescriptions

        /// <summary>
        /// Opens appConfigFile as an exe configuration, then updates the connection string with the
        /// given name or adds it if absent. The result is written back to the same file.
        /// </summary>
        public static void SaveConnString(string appConfigFile, string name, string connString, string providerName)
        {
            System.Configuration.Configuration config = ConfigurationManager.OpenMappedExeConfiguration(new ExeConfigurationFileMap() { ExeConfigFilename = appConfigFile }, ConfigurationUserLevel.None);
            ConnectionStringSettings settings = null;
            if (config.ConnectionStrings != null)
            {
                settings = config.ConnectionStrings.ConnectionStrings[name];
            }

            // When the name is absent, a new entry is created with that name and added, then
            // filled in just below like an existing one.
            if (settings == null)
            {
                settings = new ConnectionStringSettings();
                settings.Name = name;
                config.ConnectionStrings.ConnectionStrings.Add(settings);
            }

            settings.ConnectionString = connString;
            settings.ProviderName = providerName;

            // Writes the change to appConfigFile on disk.
            config.Save();
        }

        public static string GetDefaultSetting<T>(string propertyName)
        {
            // The attribute is read from the named property of the type T.
            var property = typeof(T).GetProperty(propertyName);
            // Only public properties are found. A missing property, or one without the attribute,
            // gives null rather than an exception.
            if (property == null)
                return null;
            var defaultAttributes = property.GetCustomAttributes(typeof(DefaultSettingValueAttribute), true);

            if (defaultAttributes == null || defaultAttributes.Length == 0)
                return null;

            // Only the first DefaultSettingValueAttribute is used; inherited ones count because
            // the lookup passes true.
            DefaultSettingValueAttribute defaultAttribute = (DefaultSettingValueAttribute)defaultAttributes[0];
            return defaultAttribute.Value;
        }

        /// <summary>
        /// Returns null when the enum member carries no key attribute. The two overloads below
        /// follow the same pattern for the other key enums.
        /// </summary>
        public static string ToKey(this GlobalSettingsKey settingKey)
        {
            var attribute = ZenneRixSettingsKeyAttribute.GetAttribute(settingKey);
            return attribute?.Key;
        }

        public static string ToKey(this ProfileSettingsKey settingKey)
        {
            var attribute = ZenneRixSettingsKeyAttribute.GetAttribute(settingKey);
            return attribute?.Key;
        }

        public static string ToKey(this ClientSettingsKey settingKey)
        {
            var attribute = ZenneRixSettingsKeyAttribute.GetAttribute(settingKey);
            return attribute?.Key;
        }
    }
}
