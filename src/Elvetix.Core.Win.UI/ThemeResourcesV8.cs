using System.Drawing;
using Elvetix.Core.Win.UI.Properties;

namespace Elvetix.Core.Win.UI
{
    /// <summary>
    /// Contains references to theme-ized resources
    /// </summary>
    public static class ThemeResourcesV8
    {
        /// <summary>
        /// Reads from the generated Properties.ThemeResourcesV8, which has the same simple name as
        /// this class; the namespace qualifier keeps the two apart.
        /// </summary>
        public static Image LoginScreenBackgroundImage => Properties.ThemeResourcesV8.ElriNorLoginScreen2;
    }
}
