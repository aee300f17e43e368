/*
 * Holds the channel-level texts that RssReader.GetFeed copies from an RSS document, plus the
 * channel's items.
 */
using System;

namespace TalriTia.Core.Web.RssReader
{
	/// <summary>
	/// An RSS channel; each field holds the element's text, or "" when absent.
	/// </summary>
	[Serializable]
	public class RssFeed
	{
		public string Title { get; set; } = "";
		public string Description { get; set; } = "";
		public string Link { get; set; } = "";
		public string Language { get; set; } = "";
		public string Copyright { get; set; } = "";
		public string Webmaster { get; set; } = "";
		public string ManagingEditor { get; set; } = "";
		public string PubDate { get; set; } = "";
		public string LastBuildDate { get; set; } = "";
		public string Category { get; set; } = "";
		public string Generator { get; set; } = "";
		/// <summary>
		/// Ttl and the date fields stay as raw text; none of them is parsed.
		/// </summary>
		public string Ttl { get; set; } = "";
		public string Rating { get; set; } = "";
		public string Skiphours { get; set; } = "";
		public string Skipdays { get; set; } = "";
		/// <summary>
		/// Get-only and created with the feed, so Items is never null and the reader only appends
		/// to it.
		/// </summary>
		public RssItems Items { get; } = new RssItems();
	}
}
