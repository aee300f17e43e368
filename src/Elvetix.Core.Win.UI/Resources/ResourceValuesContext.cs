// The localised strings of the desktop client, looked up by key (written for the keys the screens ask for).
using System;
using System.Globalization;
using System.Resources;

namespace Elvetix.Resources.Core
{
    public class ResourceValuesContext
    {
        private static ResourceValuesContext _instance;
        private readonly ResourceManager _manager;

        public ResourceValuesContext(ResourceManager manager, CultureInfo culture)
        {
            _manager = manager;
            Culture = culture ?? CultureInfo.CurrentUICulture;
        }

        /// <summary>
        /// The context the program set at start (Main); until then one for the current UI culture.
        /// </summary>
        public static ResourceValuesContext Instance
        {
            get
            {
                if (_instance == null)
                    _instance = ResourceHelper.CreateResourceContext(typeof(Elvetix.DesktopClient.Resources.RTemplate).Assembly, null);
                return _instance;
            }
            set { _instance = value; }
        }

        public CultureInfo Culture { get; }

        /// <summary>
        /// The string stored under key; a key with no string gives the key itself.
        /// </summary>
        public string GetString(string key)
        {
            if (string.IsNullOrEmpty(key)) return key;
            return Lookup(key) ?? key;
        }

        /// <summary>
        /// The string stored under key, with {0}, {1}... filled from args.
        /// </summary>
        public string GetString(string key, params object[] args)
        {
            string value = GetString(key);
            if (args == null || args.Length == 0) return value;
            return string.Format(Culture, value, args);
        }

        /// <summary>
        /// For text that may be a key or plain English ("Bring to Front"): the string under the text,
        /// else under its key form (bring_to_front), else the text itself.
        /// </summary>
        public string GetStringBestGuess(string text)
        {
            if (string.IsNullOrEmpty(text)) return text;
            return Lookup(text) ?? Lookup(text.Trim().ToLowerInvariant().Replace(' ', '_')) ?? text;
        }

        private string Lookup(string key)
        {
            if (_manager == null) return null;
            try
            {
                return _manager.GetString(key, Culture);
            }
            catch (MissingManifestResourceException)
            {
                return null;
            }
        }
    }
}
