/*
 * Fills an HTML template from an RssFeed. Feed-level %Name% placeholders are replaced with
 * HTML-encoded feed fields. Each item, up to a cap, is then rendered through a prefix and a suffix
 * template whose item placeholders are filled the same way. The joined item markup replaces
 * %Items%.
 */
using System;
using System.Linq;
using System.Net;

namespace TalriTia.Core.Web.RssReader
{
	/// <summary>
	/// Defines class that converts the specified RSS feed into an HTML fragment.
	/// </summary>
	public class RssHtmlMaker
	{
		/// <summary>
		/// Zero, or a value above the feed's item count, renders every item; a negative value makes
		/// the loop run zero times.
		/// </summary>
		private int maxItems;

		/// <summary>
		/// Gets and sets the maximum number of RSS items to show.
		/// </summary>
		public int MaxItems
		{
			get { return maxItems; }
			set { maxItems = value; }
		}

		public string GetHtmlContents(RssFeed Feed, string Template, string ItemPrefix, string ItemSuffix)
		{
			string tmp = Template;
			// Values are HTML-encoded before insertion, so markup in feed text shows as literal
			// text, while the template's own markup is left as is.
			tmp = tmp.Replace("%Title%", WebUtility.HtmlEncode(Feed.Title));
			tmp = tmp.Replace("%Description%", WebUtility.HtmlEncode(Feed.Description));
			tmp = tmp.Replace("%Link%", WebUtility.HtmlEncode(Feed.Link));
			tmp = tmp.Replace("%Language%", WebUtility.HtmlEncode(Feed.Language));
			tmp = tmp.Replace("%Copyright%", WebUtility.HtmlEncode(Feed.Copyright));
			tmp = tmp.Replace("%Webmaster%", WebUtility.HtmlEncode(Feed.Webmaster));
			tmp = tmp.Replace("%PubDate%", WebUtility.HtmlEncode(Feed.PubDate));
			tmp = tmp.Replace("%LastBuildDate%", WebUtility.HtmlEncode(Feed.LastBuildDate));
			tmp = tmp.Replace("%Category%", WebUtility.HtmlEncode(Feed.Category));
			tmp = tmp.Replace("%Generator%", WebUtility.HtmlEncode(Feed.Generator));
			tmp = tmp.Replace("%Ttl%", WebUtility.HtmlEncode(Feed.Ttl));
			tmp = tmp.Replace("%Rating%", WebUtility.HtmlEncode(Feed.Rating));
			tmp = tmp.Replace("%Skiphours%", WebUtility.HtmlEncode(Feed.Skiphours));
			tmp = tmp.Replace("%Skipdays%", WebUtility.HtmlEncode(Feed.Skipdays));
			tmp = tmp.Replace("%ManagingEditor%", WebUtility.HtmlEncode(Feed.ManagingEditor));

			string htmlItems = "";
			string itemHtml = "";

			int itemCount = maxItems;
			// For example, MaxItems 5 with 3 items renders 3, and MaxItems 0 with 3 items also
			// renders 3.
			if (itemCount == 0 || itemCount > Feed.Items.Count)
			{
				itemCount = Feed.Items.Count;
			}

			for (int i = 0; i < itemCount; i++)
			{
				// Both prefix and suffix are filled for each item and appended back to back, so an
				// item's visible content comes only from placeholders inside these two strings.
				itemHtml = ItemPrefix;

				//Process fields
				itemHtml = itemHtml.Replace("%Title%", WebUtility.HtmlEncode(Feed.Items[i].Title));
				itemHtml = itemHtml.Replace("%Description%", WebUtility.HtmlEncode(Feed.Items[i].Description));
				itemHtml = itemHtml.Replace("%Link%", WebUtility.HtmlEncode(Feed.Items[i].Link));
				itemHtml = itemHtml.Replace("%Author%", WebUtility.HtmlEncode(Feed.Items[i].Author));
				itemHtml = itemHtml.Replace("%Comments%", WebUtility.HtmlEncode(Feed.Items[i].Comments));
				// The item placeholder is %Pubdate%, unlike the feed's %PubDate%; string Replace
				// is case-sensitive, so the two are not interchangeable.
				itemHtml = itemHtml.Replace("%Pubdate%", WebUtility.HtmlEncode(Feed.Items[i].Pubdate));
				itemHtml = itemHtml.Replace("%Guid%", WebUtility.HtmlEncode(Feed.Items[i].Guid));

				htmlItems += itemHtml;

				itemHtml = ItemSuffix;

				//Process fields!
				itemHtml = itemHtml.Replace("%Title%", WebUtility.HtmlEncode(Feed.Items[i].Title));
				itemHtml = itemHtml.Replace("%Description%", WebUtility.HtmlEncode(Feed.Items[i].Description));
				itemHtml = itemHtml.Replace("%Link%", WebUtility.HtmlEncode(Feed.Items[i].Link));
				itemHtml = itemHtml.Replace("%Author%", WebUtility.HtmlEncode(Feed.Items[i].Author));
				itemHtml = itemHtml.Replace("%Comments%", WebUtility.HtmlEncode(Feed.Items[i].Comments));
				itemHtml = itemHtml.Replace("%Pubdate%", WebUtility.HtmlEncode(Feed.Items[i].Pubdate));
				itemHtml = itemHtml.Replace("%Guid%", WebUtility.HtmlEncode(Feed.Items[i].Guid));

				htmlItems += itemHtml;
			}

			// Items are inserted last, after the feed fields, so placeholder-like text inside item
			// values is not overwritten with feed values.
			tmp = tmp.Replace("%Items%", htmlItems);

			return tmp;
		}
	}
}
