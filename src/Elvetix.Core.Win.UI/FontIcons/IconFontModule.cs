/*
 * Supplies icon fonts as descriptors, each pairing TrueType font bytes with the icon values that
 * font holds. The two Material modules read their font from a resource embedded in this assembly,
 * while the third takes it from a resources class. Each module builds its icon list by passing a
 * class of icon values to the inherited GetIconsFromType.
 */
using System.IO;
using System.Linq;
using System.Reflection;
using Elvetix.Core.Win.UI.Properties;

namespace Elvetix.Core.Win.UI.FontIcons
{
    public class GartetecIcons
    {
        /// <summary>
        /// The character is the code point where this glyph sits in the font; U+E600 lies in
        /// Unicode's Private Use Area.
        /// </summary>
        public static IconValue brivobex_logo = new IconValue("brivobex-logo", '\xE600');
    }

    public class MaterialOutlinedModule : IconFontDescriptor
    {
        public override byte[] TtfFont
        {
            get
            {
                // Each get reopens the embedded resource and returns a new array sized to the
                // stream's length.
                using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("Elvetix.Core.Win.UI.IconFontResources.MaterialIconsOutlined-Regular.ttf"))
                {
                    byte[] data = new byte[stream.Length];
                    stream.Read(data, 0, data.Length);
                    return data;
                }
            }
        }


        /// <summary>
        /// A new array is built on every access.
        /// </summary>
        public override IconValue[] Icons => GetIconsFromType(typeof(MaterialOutlinedIcons)).ToArray();
    }

    public class MaterialRegularModule : IconFontDescriptor
    {
        public override byte[] TtfFont
        {
            get
            {
                using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("Elvetix.Core.Win.UI.IconFontResources.MaterialIcons-Regular.ttf"))
                {
                    byte[] data = new byte[stream.Length];
                    stream.Read(data, 0, data.Length);
                    return data;
                }
            }
        }


        public override IconValue[] Icons => GetIconsFromType(typeof(MaterialRegularIcons)).ToArray();
    }

    public class GartetecFontModule : IconFontDescriptor
    {
        /// <summary>
        /// This font comes from the resources class, not from a manifest resource stream.
        /// </summary>
        public override byte[] TtfFont => SharedResources.gartetec;

        public override IconValue[] Icons => GetIconsFromType(typeof(GartetecIcons)).ToArray();
    }
}
