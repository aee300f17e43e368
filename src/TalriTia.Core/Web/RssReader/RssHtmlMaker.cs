using System;
using System.Linq;

namespace TalriTia.Core.Web.RssReader
{
	/// <summary>
	/// Defines class that converts the specified RSS feed into an HTML fragment.
	/// </summary>
	public class RssHtmlMaker
	{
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
			tmp = tmp.Replace("%Title%", Feed.Title);
			tmp = tmp.Replace("%Description%", Feed.Description);
			tmp = tmp.Replace("%Link%", Feed.Link);
			tmp = tmp.Replace("%Language%", Feed.Language);
			tmp = tmp.Replace("%Copyright%", Feed.Copyright);
			tmp = tmp.Replace("%Webmaster%", Feed.Webmaster);
			tmp = tmp.Replace("%PubDate%", Feed.PubDate);
			tmp = tmp.Replace("%LastBuildDate%", Feed.LastBuildDate);
			tmp = tmp.Replace("%Category%", Feed.Category);
			tmp = tmp.Replace("%Generator%", Feed.Generator);
			tmp = tmp.Replace("%Ttl%", Feed.Ttl);
			tmp = tmp.Replace("%Rating%", Feed.Rating);
			tmp = tmp.Replace("%Skiphours%", Feed.Skiphours);
			tmp = tmp.Replace("%Skipdays%", Feed.Skipdays);
			tmp = tmp.Replace("%ManagingEditor%", Feed.ManagingEditor);

			string htmlItems = "";
			string itemPrefix = "";

			int itemCount = maxItems;
			if (itemCount == 0 || itemCount > Feed.Items.Count)
			{
				itemCount = Feed.Items.Count;
			}

			for (int i = 0; i < itemCount; i++)
			{
				itemPrefix = ItemPrefix;

				//Process fields
				itemPrefix = itemPrefix.Replace("%Title%", Feed.Items[i].Title);
				itemPrefix = itemPrefix.Replace("%Description%", Feed.Items[i].Description);
				itemPrefix = itemPrefix.Replace("%Link%", Feed.Items[i].Link);
				itemPrefix = itemPrefix.Replace("%Author%", Feed.Items[i].Author);
				itemPrefix = itemPrefix.Replace("%Comments%", Feed.Items[i].Comments);
				itemPrefix = itemPrefix.Replace("%Pubdate%", Feed.Items[i].Pubdate);
				itemPrefix = itemPrefix.Replace("%Guid%", Feed.Items[i].Guid);

				htmlItems += itemPrefix;

				itemPrefix = ItemSuffix;

				//Process fields!
				itemPrefix = itemPrefix.Replace("%Title%", Feed.Items[i].Title);
				itemPrefix = itemPrefix.Replace("%Description%", Feed.Items[i].Description);
				itemPrefix = itemPrefix.Replace("%Link%", Feed.Items[i].Link);
				itemPrefix = itemPrefix.Replace("%Author%", Feed.Items[i].Author);
				itemPrefix = itemPrefix.Replace("%Comments%", Feed.Items[i].Comments);
				itemPrefix = itemPrefix.Replace("%Pubdate%", Feed.Items[i].Pubdate);
				itemPrefix = itemPrefix.Replace("%Guid%", Feed.Items[i].Guid);

				htmlItems += itemPrefix;
			}

			tmp = tmp.Replace("%Items%", htmlItems);

			return tmp;
		}
	}
}
