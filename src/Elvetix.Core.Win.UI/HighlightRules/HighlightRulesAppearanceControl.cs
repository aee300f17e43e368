/*
 * Builds an Infragistics Appearance from a HighlightAppearance. It copies only the colour and font
 * parts the rule marks as set, and maps gradient style, alignment and booleans onto the
 * Infragistics types.
 */
using System;
using Elvetix.Core.HighlightRules;
using Infragistics.Win;

namespace Elvetix.Core.Win.UI.HighlightRules
{
    /// <summary>
    /// Turns the appearance of a highlight rule into the Infragistics appearance a grid row is painted with.
    /// </summary>
    public class HighlightRulesAppearanceControl
    {
        /// <summary>
        /// The colours, gradient, font and text alignment the rule sets; what it leaves unset stays at the default.
        /// </summary>
        public static Appearance CreateInfragisticsAppearance(HighlightAppearance appearance)
        {
            var result = new Appearance();
            // A null rule appearance yields an Appearance with nothing set.
            if (appearance == null)
                return result;

            if (appearance.HasBackColor)
                result.BackColor = appearance.BackColor;
            if (appearance.HasBackColor2)
                result.BackColor2 = appearance.BackColor2;
            // Converted by name, so every value of the rule's gradient enum needs a GradientStyle
            // of the same name, otherwise Enum.Parse throws; unlike the colours, this is always
            // set.
            result.BackGradientStyle = (GradientStyle)Enum.Parse(typeof(GradientStyle), appearance.BackGradientStyle.ToString());

            if (appearance.HasFont)
            {
                AppearanceText font = appearance.Font;
                if (font.HasColor)
                    result.ForeColor = font.Color;
                if (font.HasFontName)
                    result.FontData.Name = font.FontName;
                if (font.HasSize)
                    result.FontData.SizeInPoints = font.Size.Value;
                if (font.HasBold)
                    result.FontData.Bold = ToDefaultableBoolean(font.Bold.Value);
                if (font.HasUnderline)
                    result.FontData.Underline = ToDefaultableBoolean(font.Underline.Value);
                if (font.HasStrikethrough)
                    result.FontData.Strikeout = ToDefaultableBoolean(font.Strikethrough.Value);
                // Alignments are copied whenever a font is present, converted by name in the same
                // way as the gradient.
                result.TextHAlign = (Infragistics.Win.HAlign)Enum.Parse(typeof(Infragistics.Win.HAlign), font.HorizontalAlignment.ToString());
                result.TextVAlign = (Infragistics.Win.VAlign)Enum.Parse(typeof(Infragistics.Win.VAlign), font.VerticalAlignment.ToString());
            }
            return result;
        }

        /// <summary>
        /// Maps true and false to explicit values; Default, which leaves the setting inherited, is
        /// never produced.
        /// </summary>
        private static DefaultableBoolean ToDefaultableBoolean(bool value)
        {
            return value ? DefaultableBoolean.True : DefaultableBoolean.False;
        }
    }
}
