using System;
using System.Collections;

namespace TalriTia.Core.Web.RssReader
{
	/// <summary>
	/// RssItems class retrieves all of the Item Tags within a file it is given.
	/// </summary>
	[Serializable]
	public class RssItems : CollectionBase
	{
		public RssItem this[int item]
		{
			get { return getItem(item); }
		}

		public void Add(RssItem rssItem)
		{
			this.List.Add(rssItem);
		}

		public bool Remove(int index)
		{
			if (index > Count - 1 || index < 0)
			{
				return false;
			}
			List.RemoveAt(index);
			return true;
		}

		private RssItem getItem(int Index)
		{
			return (RssItem)List[Index];
		}
	}
}
