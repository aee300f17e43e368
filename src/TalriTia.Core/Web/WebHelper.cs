using System.Linq;
using System.Net;
using System.Drawing;

namespace TalriTia.Core.Web
{
	/// <summary>
	/// A collection of static helper methods to assist when using web classes.
	/// </summary>
	public static class WebHelper
	{
		/// <summary>
		/// Retrieves the web page source of the specified url.
		/// </summary>
		/// <param name="url">WebSite to retrieve the web page source from.</param>
		/// <returns>Web page source from the specified website.</returns>
		public static string GetPageSource(string url)
		{
			using (WebClient c = new WebClient())
			{
				return c.DownloadString(url);
			}
		}

		/// <summary>
		/// Retrieves an image from the specified web URL.
		/// </summary>
		/// <param name="url">URL to retrieve the image from.</param>
		/// <returns></returns>
		public static Bitmap GetImageFromWeb(string url)
		{
			HttpWebRequest req = (HttpWebRequest)WebRequest.Create(url);
			req.Method = "GET";
			HttpWebResponse iResponse = (HttpWebResponse)req.GetResponse();
			Bitmap bmp;
			using (Bitmap src = new Bitmap(iResponse.GetResponseStream()))
			{
				bmp = new Bitmap(src);
			}
			iResponse.Close();

			return bmp;
		}
	}
}
