/*
 * Tests a barcode against one regular expression, built from RegexPattern and RegexOptions on the
 * first IsMatch call and reused after that; a null or empty barcode never matches.
 */
using System.Text.RegularExpressions;

namespace Elvetix.Core.BarcodeWhitelist
{
    public class BarcodeWhitelistPattern
    {
        public string Name { get; set; }

        public string RegexPattern { get; set; }

        public RegexOptions RegexOptions { get; set; }

        public bool Enabled { get; set; }

        private Regex Regex { get; set; }

        private void Compile()
        {
            this.Regex = new Regex(this.RegexPattern, this.RegexOptions);
        }

        public bool IsMatch(string barcode)
        {
            if (string.IsNullOrEmpty(barcode))
                return false;

            // The Regex is built once, so later changes to RegexPattern or RegexOptions do not
            // rebuild it.
            if (this.Regex == null)
                this.Compile();

            return this.Regex.IsMatch(barcode);
        }
    }
}
