/*
 * Action that matches a token-replaced input against a stored regular expression and publishes
 * each capture group as a token for later actions. The pattern, input and options live in Misc1,
 * Misc2 and Misc4. TokenNames reports the group names the pattern defines, so other actions can
 * refer to them before the parse has run.
 */
using Elvetix.Core.AdvancedRelationships.Desktop;
using Elvetix.Core.AdvancedRelationships.Mobile;
using Elvetix.Core.ObjectSerializer;
using System;
using System.Text.RegularExpressions;

namespace Elvetix.Core.AdvancedRelationships.ActionType
{
    [AdvRelAction(AdvRelsActionType.RegexParse, "Regular Expression Parse", "This will parse a value using Regular Expression Groups.")]
    [DesktopAdvRelAction( AdvRelsDesktopScreenContexts.Any)]
    [MobileAdvRelAction( AdvRelsMobileScreenContexts.Any)]
    [SerializableObject]
    public class RegexParseAction : AdvRelAction
    {
        [SerializableProperty]
        public string RegexPattern
        {
            get { return this.Misc1; }
            set { this.Misc1 = value; }

        }

        public override string[] TokenNames
        {
            get
            {
                // The regex is built afresh from the stored pattern on every read. A null or
                // invalid pattern throws here.
                var regex = new Regex(RegexPattern);
                _tokenNames = regex.GetGroupNames();
                return _tokenNames;
            }
        }

        [SerializableProperty]
        public string InputValue
        {
            get { return this.Misc2; }
            set { this.Misc2 = value; }
        }

        [SerializableProperty]
        public RegexOptions RegexOptions
        {
            get
            {
                var options = Misc4;
                if (string.IsNullOrEmpty(options))
                    return RegexOptions.None;
                // Options are stored as the flags' integer value; for example IgnoreCase |
                // Multiline is stored as "3". Text that is not an integer falls back to None.
                var value = 0;
                if (Int32.TryParse(options, out value))
                    return (RegexOptions)value;
                return RegexOptions.None;
            }

            set
            {
                this.Misc4 = Convert.ToInt32(value).ToString();
            }
        }

        public void ProcessAction()
        {
            // Tokens in the input are replaced first, so the pattern runs against the resolved
            // text.
            var inputValue = ReplaceTokens(InputValue, true);
            var regex = new Regex(RegexPattern, RegexOptions);
            var match = regex.Match(inputValue);
            // Group "0" is the whole match and is skipped, and groups that took no part in the
            // match add no token. Example: (?<po>\d+)-(\d+) on "12-34" adds po = "12" and 1 =
            // "34".
            if (match.Success)
                foreach (var group in regex.GetGroupNames())
                    if (group != "0")
                    {
                        var grp = match.Groups[group];
                        if (grp.Success)
                            AddTokenValue(group, grp.Value);
                    }
        }
    }
}
