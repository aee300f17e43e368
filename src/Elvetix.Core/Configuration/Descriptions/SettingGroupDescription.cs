/*
 * Extends setting descriptions with group data and parses macro tokens of the form %NameN% in
 * text. ParseMacro tries the RecipVar, ItemVar, HVar, HistoryVar and HistVar prefixes in that
 * order and takes the first that matches. It records the token's number and leaves a {0}
 * placeholder in FormattedValue. Text with no such token comes back with IsMacro false.
 */
using System;
using Elvetix.Core.Utilities;

namespace Elvetix.Core.Configuration.Descriptions
{
	public class SettingGroupDescription : SettingDescription
	{
		private SettingGroupType _groupType;
		public SettingGroupDescription() : base() { }

		public SettingGroupType GroupType
		{
			get { return this._groupType; }
			set { this._groupType = value; }
		}
		private string _groupDescription;
		public string GroupDescription
		{
			get { return _groupDescription; }
			set { _groupDescription = value; }
		}
	}

    public class SettingDescriptionMacro
    {
        public enum VarType
        {
            ItemVar = 0,
            HistoryVar = 1,
            RecipVar = 2
        }

        public bool IsMacro { get; set; }
        public VarType Type { get; set; }
        public int VarNumber { get; set; }
        public string OriginalValue { get; set; }
        public string FormattedValue { get; set; }

        /// <summary>
        /// Never returns null: when no prefix matches, the result has IsMacro false and only
        /// OriginalValue set, which is null for null input. Prefix order decides ties, so
        /// "%ItemVar2% of %RecipVar1%" is read as RecipVar 1.
        /// </summary>
        public static SettingDescriptionMacro ParseMacro(string macroText)
        {
            SettingDescriptionMacro macro = null;

            macro = ParseMacro("RecipVar", macroText);
            if (macro != null && macro.IsMacro)
            {
                macro.Type = VarType.RecipVar;
                return macro;
            }

            macro = ParseMacro("ItemVar", macroText);
            if (macro != null && macro.IsMacro)
            {
                macro.Type = VarType.ItemVar;
                return macro;
            }

            macro = ParseMacro("HVar", macroText);
            if (macro != null && macro.IsMacro)
            {
                macro.Type = VarType.HistoryVar;
                return macro;
            }
            macro = ParseMacro("HistoryVar", macroText);
            if (macro != null && macro.IsMacro)
            {
                macro.Type = VarType.HistoryVar;
                return macro;
            }
            macro = ParseMacro("HistVar", macroText);
            if (macro != null && macro.IsMacro)
            {
                macro.Type = VarType.HistoryVar;
                return macro;
            }

            // Not one of our special macros
            macro = new SettingDescriptionMacro();
            macro.IsMacro = false;
            macro.OriginalValue = macroText;
            return macro;
        }

        private static SettingDescriptionMacro ParseMacro(string macroIdentifier, string macroText)
        {
            if (macroText == null) { return null; }

            // A token is a percent sign, the identifier in any case, one or more digits and a
            // closing percent sign. A digit run too large for int makes Convert.ToInt32 throw
            // OverflowException.
            var match = System.Text.RegularExpressions.Regex.Match(macroText, @"\%" + macroIdentifier + @"(?<id>\d+)\%",
                System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            if (match.Success)
            {
                // String.Replace swaps every occurrence of the matched token, so "Qty %itemvar12%
                // (%itemvar12%)" gives VarNumber 12 and FormattedValue "Qty {0} ({0})". Type is
                // filled in by the public ParseMacro.
                return new SettingDescriptionMacro()
                {
                    OriginalValue = macroText,
                    IsMacro = match.Success,
                    VarNumber = Convert.ToInt32(match.Groups["id"].Value),
                    FormattedValue = macroText.Replace(match.Groups[0].Value, "{0}")
                };
            }
            return null;
        }
    }
}
