using System;
using System.Drawing;
using System.Drawing.Text;

namespace TalriTia.Windows.Drawing
{
    public static class FontEx
    {
        /// <summary>
        /// True when a font family of that name is installed on the system.
        /// </summary>
        public static bool IsFontInstalled(string fontFamilyName)
        {
            using (var fonts = new InstalledFontCollection())
            {
                foreach (FontFamily family in fonts.Families)
                {
                    if (string.Equals(family.Name, fontFamilyName, StringComparison.OrdinalIgnoreCase))
                        return true;
                }
            }
            return false;
        }
    }
}
