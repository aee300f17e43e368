/*
 * Supplies the country dialling-code list, deserialized from an embedded JSON resource on first
 * access. A double-checked lock does the loading, and the same list instance is then shared by
 * every caller.
 */
using Elvetix.Core.CountryCodes;
using Newtonsoft.Json;
using System.Collections.Generic;
using System.IO;

namespace Elvetix.Core.CountryCodes
{
    public class CountryCodeEntity
    {
        public string Name { get; set; }
        /// <summary>
        /// Maps the JSON field "dial_code" to DialCode. The other properties bind by name.
        /// </summary>
        [JsonProperty("dial_code")]
        public string DialCode { get; set; }

        public string Code { get; set; }

        public override string ToString()
        {
            return this.Name + ": " + this.DialCode;
        }
    }

    public static class CountryCodesHelper
    {
        public const string CODE_US = "+1";
        private static object _syncCountryCodes = new object();
        private static List<CountryCodeEntity> _countryCodes = null;

        public static List<CountryCodeEntity> CountryCodes
        {
            get
            {
                // The fast path returns without locking once the list is set.
                if (_countryCodes != null)
                    return _countryCodes;

                lock (_syncCountryCodes)
                {
                    // Checked again inside the lock so that only the first thread loads the
                    // resource.
                    if (_countryCodes != null)
                        return _countryCodes;

                    // If no resource has this name, the stream is null and the StreamReader
                    // constructor throws, leaving the field null for a later retry.
                    using (Stream stream = typeof(CountryCodesHelper).Assembly.GetManifestResourceStream("Intra.Core.Resources.country_codes.json"))
                    {
                        using (StreamReader reader = new StreamReader(stream))
                        {
                            string data = reader.ReadToEnd();
                            // All callers receive this same mutable list, so any change one caller
                            // makes is seen by every caller.
                            _countryCodes = JsonConvert.DeserializeObject<List<CountryCodeEntity>>(data);
                        }
                    }
                }
                return _countryCodes;
            }
        }
    }
}
