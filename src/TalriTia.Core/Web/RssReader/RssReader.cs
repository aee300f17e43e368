/*
 * Loads an XML document, finds its /rss/channel element, and copies the texts of named child
 * elements into an RssFeed. Each direct item child becomes an RssItem. Every exception is turned
 * into the Error event and a null result.
 */
using System;
using System.Xml;

namespace TalriTia.Core.Web.RssReader
{
	/// <summary>
	/// Reads an RSS 2.0 document (a URL or a file path) into an RssFeed.
	/// </summary>
	public class RssReader
	{
		/// <summary>
		/// Raised when the feed cannot be read; GetFeed then returns null.
		/// </summary>
		public event EventHandler<RssReaderErrorEventArgs> Error;

		public RssFeed GetFeed(string url)
		{
			try
			{
				XmlDocument doc = new XmlDocument();
				// Load fetches the document itself, so network, file and parse errors all end in
				// the catch below.
				doc.Load(url);

				XmlNode channel = doc.SelectSingleNode("/rss/channel");
				if (channel == null)
				{
					// A well-formed document that is not RSS takes the same error path as a parse
					// failure.
					throw new XmlException("The document has no rss/channel element.");
				}

				RssFeed feed = new RssFeed();
				feed.Title = Text(channel, "title");
				feed.Description = Text(channel, "description");
				feed.Link = Text(channel, "link");
				feed.Language = Text(channel, "language");
				feed.Copyright = Text(channel, "copyright");
				// XPath names are case-sensitive, so only a "webMaster" element fills Webmaster.
				feed.Webmaster = Text(channel, "webMaster");
				feed.ManagingEditor = Text(channel, "managingEditor");
				feed.PubDate = Text(channel, "pubDate");
				feed.LastBuildDate = Text(channel, "lastBuildDate");
				feed.Category = Text(channel, "category");
				feed.Generator = Text(channel, "generator");
				feed.Ttl = Text(channel, "ttl");
				feed.Rating = Text(channel, "rating");
				feed.Skiphours = Text(channel, "skipHours");
				feed.Skipdays = Text(channel, "skipDays");

				// This relative path matches only item elements that are direct children of the
				// channel.
				foreach (XmlNode node in channel.SelectNodes("item"))
				{
					RssItem item = new RssItem();
					item.Title = Text(node, "title");
					item.Description = Text(node, "description");
					item.Link = Text(node, "link");
					item.Author = Text(node, "author");
					item.Comments = Text(node, "comments");
					item.Pubdate = Text(node, "pubDate");
					item.Guid = Text(node, "guid");
					feed.Items.Add(item);
				}
				return feed;
			}
			catch (Exception ex)
			{
				if (Error != null)
				{
					// Handlers receive only the message text, not the exception.
					Error(this, new RssReaderErrorEventArgs { Message = ex.Message });
				}
				return null;
			}
		}

		private static string Text(XmlNode parent, string name)
		{
			XmlNode node = parent.SelectSingleNode(name);
			// Only the first matching child is read. InnerText joins all nested text, so
			// <skipHours><hour>1</hour><hour>2</hour></skipHours> gives "12".
			return node == null ? "" : node.InnerText;
		}
	}
}
