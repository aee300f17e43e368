using System;
using System.Drawing;

namespace Elvetix.Core.HighlightRules
{
    /// <summary>
    /// Provides a data structure to hold appearance information of text.
    /// </summary>
    public class AppearanceText : ICloneable
    {
        /// <summary>
        /// Every setting starts unset: Color.Empty for the colour, null for the font name, size and
        /// flags, and Default for both alignments. The Has* properties report against these values.
        /// </summary>
        public AppearanceText()
        {
            Color = Color.Empty;
            FontName = null;
            HorizontalAlignment = HAlign.Default;
            VerticalAlignment = VAlign.Default;
        }

        /// <summary>
        /// Copy constructor. Every member is a value type or a string, so the copy shares nothing
        /// that can be changed through the source. A null argument throws.
        /// </summary>
        public AppearanceText(
            AppearanceText textAppearance)
        {
            Color = textAppearance.Color;
            Size = textAppearance.Size;
            FontName = textAppearance.FontName;
            Bold = textAppearance.Bold;
            Underline = textAppearance.Underline;
            Strikethrough = textAppearance.Strikethrough;
            HorizontalAlignment = textAppearance.HorizontalAlignment;
            VerticalAlignment = textAppearance.VerticalAlignment;
        }

        /// <summary>
        /// Gets or sets the highlight color.
        /// </summary>
        public Color Color { get; set; }

        /// <summary>
        /// Gets a value indicating whether the rule has a value for this property.
        /// </summary>
        public bool HasColor
        {
            // Color.Empty is compared by value, name and kind, not by ARGB alone.
            // Color.FromArgb(0, 0, 0, 0) therefore still counts as set.
            get { return Color != Color.Empty; }
        }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetBackColor()
        {
            // Clears Color, the only colour this class holds.
            Color = Color.Empty;
        }

        /// <summary>
        /// Gets or sets the font size.
        /// </summary>
        public float? Size { get; set; }

        /// <summary>
        /// Gets a value indicating whether the rule has a value for this property.
        /// </summary>
        public bool HasSize
        {
            get { return Size.HasValue; }
        }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetSize()
        {
            Size = null;
        }

        /// <summary>
        /// Gets or sets the font name.
        /// </summary>
        public string FontName { get; set; }

        /// <summary>
        /// Gets a value indicating whether the rule has a value for this property.
        /// </summary>
        public bool HasFontName
        {
            // An empty font name counts as unset, the same as null.
            get { return string.IsNullOrEmpty(FontName) == false; }
        }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetFontName()
        {
            FontName = null;
        }

        /// <summary>
        /// Gets or sets the bold setting.
        /// </summary>
        public bool? Bold { get; set; }

        /// <summary>
        /// Gets a value indicating whether the rule has a value for this property.
        /// </summary>
        public bool HasBold
        {
            get { return Bold.HasValue; }
        }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetBold()
        {
            Bold = null;
        }

        /// <summary>
        /// Gets or sets the underline setting.
        /// </summary>
        public bool? Underline { get; set; }

        /// <summary>
        /// Gets a value indicating whether the rule has a value for this property.
        /// </summary>
        public bool HasUnderline
        {
            get { return Underline.HasValue; }
        }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetUnderline()
        {
            Underline = null;
        }

        /// <summary>
        /// Gets or sets the strikethrough setting.
        /// </summary>
        public bool? Strikethrough { get; set; }

        /// <summary>
        /// Gets a value indicating whether the rule has a value for this property.
        /// </summary>
        public bool HasStrikethrough
        {
            get { return Strikethrough.HasValue; }
        }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetStrikethrough()
        {
            Strikethrough = null;
        }

        /// <summary>
        /// Gets or sets the horizontal alignment rule.
        /// </summary>
        public HAlign HorizontalAlignment { get; set; }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetHorizontalAlignment()
        {
            // Default is the unset value for alignment; there is no separate Has property for
            // either alignment.
            HorizontalAlignment = HAlign.Default;
        }

        /// <summary>
        /// Gets or sets the vertical alignment.
        /// </summary>
        public VAlign VerticalAlignment { get; set; }

        /// <summary>
        /// Clears the value for this property in the rule.
        /// </summary>
        public void ResetVerticalAlignment()
        {
            VerticalAlignment = VAlign.Default;
        }

        /// <summary>
        /// Resets all properties on this instance.
        /// </summary>
        public void Reset()
        {
            // Puts every property back to the same unset values the parameterless constructor
            // gives.
            ResetBackColor();
            ResetFontName();
            ResetSize();
            ResetBold();
            ResetStrikethrough();
            ResetUnderline();
            ResetHorizontalAlignment();
            ResetVerticalAlignment();
        }
        /// <summary>
        /// Returns an independent copy made by the copy constructor.
        /// </summary>
        public object Clone()
        {
            return new AppearanceText(this);
        }
    }
}
