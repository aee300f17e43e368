using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace TalriTia.Core.Text
{
	public class RegexEx
	{
		/// <summary>
		/// Returns the collection of group names that is defined in the regex pattern. The List.Item[0]
		/// is always the Parent as defined by .NET, and it is included.
		/// </summary>
		/// <param name="regexPattern">Regex pattern to retrieve group names for.</param>
		/// <returns></returns>
		public static List<string> GetGroupNames(string regexPattern)
		{
			return GetGroupNames(regexPattern, true);
		}

		/// <summary>
		/// Returns the collection of group names that is defined in the regex pattern.
		/// </summary>
		/// <param name="regexPattern">Regex pattern to retrieve group names for.</param>
		/// <param name="bIncludeParentGroup">True returns the parent group as defined by .NET;  otherwise, false.</param>
		/// <returns></returns>
		public static List<string> GetGroupNames(string regexPattern, bool bIncludeParentGroup)
		{
			Regex re = new Regex(regexPattern);
			string[] regNames = re.GetGroupNames();
			if (regNames == null)
			{
				return null;
			}
			List<string> lstRegNames = new List<string>(regNames);
			if (!bIncludeParentGroup)
			{
				if (lstRegNames.Count > 0 && lstRegNames[0].Equals("0"))
				{
					//Item 0 is always the parent;  remove it, so it can't be used
					lstRegNames.RemoveAt(0);
				}
			}

			if (lstRegNames.Count == 0)
			{
				return null;
			}
			else
			{
				return lstRegNames;
			}
		}
	}
}
