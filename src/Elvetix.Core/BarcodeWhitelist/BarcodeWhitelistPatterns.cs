/*
 * A list of whitelist patterns that can report which entries match a barcode. GetAllMatches yields
 * matching patterns lazily in list order, and HasMatch stops at the first match, so the patterns
 * after it are neither compiled nor run.
 */
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace Elvetix.Core.BarcodeWhitelist
{
    public class BarcodeWhitelistPatterns : List<BarcodeWhitelistPattern>
    {
        public BarcodeWhitelistPatterns()
            : base()
        {
        }

        /// <summary>
        /// Creates a pattern with Enabled left false and adds it through the base List Add, which
        /// takes a BarcodeWhitelistPattern.
        /// </summary>
        public BarcodeWhitelistPattern Add(string name, string regexPattern, RegexOptions options)
        {
            BarcodeWhitelistPattern pattern = new BarcodeWhitelistPattern();
            pattern.Name = name;
            pattern.RegexPattern = regexPattern;
            pattern.RegexOptions = options;

            this.Add(pattern);

            return pattern;
        }

        public IEnumerable<BarcodeWhitelistPattern> GetAllMatches(string barcode)
        {
            foreach (BarcodeWhitelistPattern pattern in this)
            {
                if (pattern.IsMatch(barcode))
                {
                    yield return pattern;
                }
            }
        }

        public bool HasMatch(string barcode)
        {
            foreach (BarcodeWhitelistPattern pattern in this.GetAllMatches(barcode))
            {
                return true;
            }

            return false;
        }
    }
}
