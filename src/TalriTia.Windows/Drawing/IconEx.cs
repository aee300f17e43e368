using System.Drawing;

namespace TalriTia.Windows.Drawing
{
    public static class IconEx
    {
        public enum IconSize
        {
            Small = 16,
            Large = 32,
        }

        /// <summary>
        /// The icon the system shows for the file, in the given size.
        /// </summary>
        public static Icon ExtractAssociatedIcon(string filepath, IconSize size)
        {
            using (Icon icon = Icon.ExtractAssociatedIcon(filepath))
                return new Icon(icon, (int)size, (int)size);
        }

        public static Icon FromImage(Image image)
        {
            using (var bmp = new Bitmap(image))
                return Icon.FromHandle(bmp.GetHicon());
        }
    }
}
