/*
 * Exposes the shared and product-specific logo, icon, login background and spinner images from the
 * generated resource classes as static properties, with the desktop client icon grouped under a
 * nested Icons class.
 */
using Elvetix.Core.Win.UI.Properties;
using System.Drawing;

namespace Elvetix.Core.Win.UI
{
	public static class LogisticsOsResourceHelper
	{
		#region Images

		public static Image LogisticsOs_Logo { get { return SharedResources.logisticsos_logo; } }
		public static Image LogisticsOs_Icon_64x64 { get { return SharedResources.logisticsos_icon_64x64; } }
		public static Image LogisticsOs_Logo_SingleLine { get { return LogisticsOsResources.LogisticsOs_Logo_SingleLine; } }
		public static Image LoginScreenBackgroundImage { get { return SharedResources.LogisticsOs_Login_Background; } }
		public static Image LogisticsOs_ManagementConsole_Icon_32x32 { get { return LogisticsOsResources.LogisticsOs_ManagementConsole_Icon_32x32; } }
		public static Image LogisticsOs_ManagementConsole_Icon_64x64 { get { return LogisticsOsResources.LogisticsOs_ManagementConsole_Icon_64x64; } }
		public static Image Spinner_Black { get { return LogisticsOsResources.spinner_black; } }
		#endregion Images

		#region Icons
		/// <summary>
		/// Kept apart from the image properties because it returns a System.Drawing.Icon rather
		/// than an Image.
		/// </summary>
		public static class Icons
		{
			public static Icon LogisticsOsDesktopClient { get { return SharedResources.logisticsos_desktop; } }
		}
		#endregion Icons
	}
}
