/*
 * Finds configuration-set template classes and converts configuration sets to and from JSON. The
 * static constructor scans the executing assembly once for classes that carry
 * ConfigurationSetTemplateAttribute. GetConfigTemplates filters that list by config type and
 * caches each result. Serialize and Deserialize wrap Json.NET with fixed settings.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Newtonsoft.Json;

namespace Elvetix.Core.ConfigurationSets
{
    public static class ConfigurationSetHelper
    {
        private static List<Type> _lsCachedTemplateTypes;
        private static Dictionary<string, Type[]> _hshCachedConfigTypes;

        static ConfigurationSetHelper()
        {
            _lsCachedTemplateTypes = null;
            _hshCachedConfigTypes = new Dictionary<string, Type[]>();

            _lsCachedTemplateTypes = new List<Type>();

            Assembly a = Assembly.GetExecutingAssembly();
            Type[] types = a.GetTypes();
            foreach (Type t in types)
            {
                // Passing false skips inherited attributes, so only classes that carry the
                // attribute directly are listed.
                object[] attrs = t.GetCustomAttributes(typeof(ConfigurationSetTemplateAttribute), false);
                if (attrs != null && attrs.Length != 0)
                {
                    _lsCachedTemplateTypes.Add(t);
                }
            }
        }

        public static Type[] GetConfigTemplates(string configType)
        {
            // Results are cached per configType, empty ones included. The match is ordinal and
            // case-sensitive, so "mobiledelivery" gets its own empty entry instead of the
            // "MobileDelivery" templates. A null configType throws from ContainsKey.
            if (!_hshCachedConfigTypes.ContainsKey(configType))
            {
                List<Type> lsTypes = new List<Type>();

                foreach (Type t in _lsCachedTemplateTypes)
                {
                    ConfigurationSetTemplateAttribute attr = (ConfigurationSetTemplateAttribute)t.GetCustomAttributes(typeof(ConfigurationSetTemplateAttribute), false)[0];
                    if (String.Equals(attr.ConfigType, configType))
                    {
                        lsTypes.Add(t);
                    }
                }

                _hshCachedConfigTypes.Add(configType, lsTypes.ToArray());
            }

            return _hshCachedConfigTypes[configType];
        }

        // Serialize our configuration set into JSON.
        public static string Serialize(object configurationSet)
        {
            if (configurationSet == null)
                return null;
            
            // Output is indented and leaves out null properties; MissingMemberHandling only
            // affects reading, so it changes nothing here.
            JsonSerializerSettings opts = new JsonSerializerSettings();
            opts.Formatting = Formatting.Indented;
            opts.NullValueHandling = NullValueHandling.Ignore;
            opts.MissingMemberHandling = MissingMemberHandling.Ignore;
            return JsonConvert.SerializeObject(configurationSet, opts);
        }

        // Deserializes a JSON string into a configuration set.
        public static object Deserialize(string json, Type type)
        {
            // JSON properties that have no matching member are ignored instead of causing an
            // error.
            JsonSerializerSettings opts = new JsonSerializerSettings();
            opts.MissingMemberHandling = MissingMemberHandling.Ignore;
            return JsonConvert.DeserializeObject(json, type, opts);
        }

        public static T Deserialize<T>(string json)
        {
            return (T)Deserialize(json, typeof(T));
        }
    }
}
