using System;

namespace TalriTia.Core.Web.RssReader
{
	/// <summary>
	/// One &lt;item&gt; of an RSS channel; each field holds the element's text, or "" when absent.
	/// </summary>
	[Serializable]
	public class RssItem
	{
		public string Title { get; set; } = "";
		public string Description { get; set; } = "";
		public string Link { get; set; } = "";
		public string Author { get; set; } = "";
		public string Comments { get; set; } = "";
		public string Pubdate { get; set; } = "";
		public string Guid { get; set; } = "";
	}
}
