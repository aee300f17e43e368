/*
 * Reports whether the running process is named devenv, ignoring case, and converts a Version's
 * Build and Revision numbers into a DateTime.
 */
using System;
using System.Diagnostics;

namespace TalriTia.Core.Utils
{
	public static class VSHelper
	{
		public static bool IsInDesignMode
		{
			get
			{
				using (Process pro = Process.GetCurrentProcess())
				{
					return pro.ProcessName.Equals("devenv", StringComparison.OrdinalIgnoreCase);
				}
			}
		}

		public static DateTime BuildNumberToDate(Version v)
		{
			DateTime startDate = new DateTime(2000, 1, 1);
			DateTime result = startDate.AddDays(v.Build);
			// Revision counts two-second steps, so Build 10 and Revision 30 give ten days and 60
			// seconds after the start date.
			result = result.AddSeconds(v.Revision * 2);

			return result;
		}
	}
}
