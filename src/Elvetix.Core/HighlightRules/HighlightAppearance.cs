using System;
using System.Drawing;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace Elvetix.Core.HighlightRules
{
    /// <summary>
    /// Provides a data structure for storing rendering information in a highlight rule object.
    /// </summary>
    public class HighlightAppearance : ICloneable
    {
        /// <summary>
        /// Unset colours are Color.Empty, and a null Font means no text styling is applied.
        /// </summary>
        public HighlightAppearance()
        {
            BackColor = Color.Empty;
            BackColor2 = Color.Empty;
            BackGradientStyle = HighlightGradientStyle.Default;
        }

        /// <summary>
        /// Font is copied into a new AppearanceText so the two appearances never share it. A null
        /// Font stays null.
        /// </summary>
        public HighlightAppearance(HighlightAppearance appearance)
        {
            BackColor = appearance.BackColor;
            BackColor2 = appearance.BackColor2;
            BackGradientStyle = appearance.BackGradientStyle;
            if (appearance.HasFont)
            {
                this.Font = new AppearanceText(appearance.Font);
            }
        }

        /// <summary>
        /// Gets or sets the highlight color.
        /// </summary>
        public Color BackColor { get; set; }

        /// <summary>
        /// Gets a value indicating whether the rule has a value for this property.
        /// </summary>
        public bool HasBackColor
        {
            get { return BackColor != Color.Empty; }
        }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetBackColor()
        {
            BackColor = Color.Empty;
        }

        /// <summary>
        /// Gets or sets the highlight secondary color, used with a gradient style group.
        /// </summary>
        public Color BackColor2 { get; set; }

        /// <summary>
        /// Gets a value indicating whether the rule has a value for this property.
        /// </summary>
        public bool HasBackColor2
        {
            // BackColor2 only counts as set when it differs from Color.Empty, using the same
            // comparison as BackColor.
            get { return BackColor2 != Color.Empty; }
        }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetBackColor2()
        {
            BackColor2 = Color.Empty;
        }

        /// <summary>
        /// Gets or sets the style for how the color as blended.
        /// </summary>
        public HighlightGradientStyle BackGradientStyle { get; set; }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetBackGradientStyle()
        {
            // Resets to None, while a new instance starts at Default. A reset appearance therefore
            // differs from a freshly built one.
            BackGradientStyle = HighlightGradientStyle.None;
        }

        /// <summary>
        /// Gets or sets the text appearance that should be applied to file when appearance is rendered.
        /// </summary>
        public AppearanceText Font { get; set; }

        /// <summary>
        /// Gets a value indicating whether the rule has a value for this property.
        /// </summary>
        public bool HasFont
        {
            get { return Font != null; }
        }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetFont()
        {
            Font = null;
        }

        /// <summary>
        /// Independent copy, including the Font.
        /// </summary>
        public object Clone()
        {
            return new HighlightAppearance(this);
        }

        public void Reset()
        {
            ResetBackColor();
            ResetBackColor2();
            ResetBackGradientStyle();
            ResetFont();
        }
    }
}
