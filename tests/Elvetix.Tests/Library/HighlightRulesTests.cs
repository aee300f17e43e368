/*
 * Reads two highlight rules from XML and matches rows of field values against them. FindMatch
 * returns the first rule whose conditions hold, or null if none does. The first rule's appearance
 * carries the parsed back colour and font.
 */
using System.Collections.Generic;
using System.Drawing;
using Elvetix.Core.HighlightRules;
using Xunit;

namespace Elvetix.Tests.Library
{
    public class HighlightRulesTests
    {
        [Fact]
        public void RulesReadFromXmlPickTheFirstMatchingRow()
        {
            var reader = new HighlightRulesXmlReader();
            reader.LoadXml("<settings><highlightRules>" +
                "<highlightRule><conditions><condition field='Status' valueType='String' operator='Equals' value='Hold'/>" +
                "<condition field='Pieces' valueType='Int32' operator='GreaterThan' value='${Max}'/></conditions>" +
                "<appearance backColor1='RGB(255,0,0)'><font color='Blue' bold='true' size='9.5'/></appearance></highlightRule>" +
                "<highlightRule><condition field='Carrier' valueType='String' operator='Like' value='U*S' stringComparisonType='5'/>" +
                "<appearance backColor1='Yellow'/></highlightRule>" +
                "</highlightRules></settings>");
            HighlightRulesCollection rules = reader.Read();

            // GetFields lists the fields the rules read, in document order. That includes Max,
            // which appears only through the ${Max} token in a condition value.
            Assert.Equal(new[] { "Status", "Pieces", "Max", "Carrier" }, rules.GetFields());
            var row = new Dictionary<string, string> { { "Status", "Hold" }, { "Pieces", "4" }, { "Max", "3" }, { "Carrier", "ups" } };
            // Status is Hold and Pieces 4 exceeds Max 3, read from the row through ${Max}, so rule
            // 0 wins even though the lower-case carrier value also fits rule 1's U*S pattern.
            HighlightRule match = rules.FindMatch(row);
            Assert.Same(rules[0], match);
            Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), match.Appearance.BackColor.ToArgb());
            Assert.True(match.Appearance.Font.Bold);
            Assert.Equal(9.5f, match.Appearance.Font.Size);

            // With Pieces 3, the test 3 > 3 fails, so the lookup falls through to rule 1.
            row["Pieces"] = "3";
            Assert.Same(rules[1], rules.FindMatch(row));
            row["Carrier"] = "FedEx";
            // The new carrier value fits neither rule, so the result is null.
            Assert.Null(rules.FindMatch(row));
        }
    }
}
