/*
 * Names the client process types as string constants and checks a process against a fixed
 * per-platform set or against a comma-separated process list.
 */
using System;
using System.Linq;

namespace Elvetix.Core
{
	public static class ClientProcessType
	{
		public const string Receive = "Receive";
		public const string Sort = "Sort";
		public const string Pickup = "Pickup";
		public const string Web="Web";
		public const string Deliver = "Deliver";
		public const string Automation = "Automation";

		private static string[] ANDROID_PROCESSES = new[] { Receive, Sort, Pickup, Deliver,Web,Automation};
		private static string[] IOS_PROCESSES = new[] { Receive, Sort, Pickup, Deliver };

		public const string ManifestProcesses = Receive + "," + Sort + "," + Pickup + "," + Deliver;
		public const string ChecklistProcesses = Deliver + "," + Pickup;

		/// <summary>
		/// Both sides are trimmed and compared ignoring case, so " sort " matches Sort; a null
		/// array or a null or empty value gives false.
		/// </summary>
		private static bool IsInArray(string[] values, string v)
		{
			if (values == null) {  return false; }
			if (string.IsNullOrEmpty(v)) { return false;  }
			foreach (var value in values)
			{
				if (string.Equals(value.Trim(), v.Trim(), StringComparison.OrdinalIgnoreCase))
				{
					return true;
				}
			}

			return false;
		}

		/// <summary>
		/// Android accepts all six named processes, iOS only Receive, Sort, Pickup and Deliver, and
		/// any other client type accepts none.
		/// </summary>
		public static bool DoesClientSuppportProcess(ZenneRixClientType clientType, string processType)
		{
			if (clientType==ZenneRixClientType.Mobile_Android)
			{ 
				return IsInArray(ANDROID_PROCESSES, processType);
			}
			else if (clientType == ZenneRixClientType.Mobile_iOS)
			{
				return IsInArray(IOS_PROCESSES, processType);
			}

			return false;
		}
		
		public static bool MatchesProcess(string checkProcess, string processList)
		{
			if (string.IsNullOrEmpty(checkProcess))
			{
				return false;
			}
			// List entries are not trimmed, so items must touch the commas as in
			// ManifestProcesses; a "*" entry matches any non-empty process.
			string[] allthatapply = processList.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
			if (allthatapply.Contains("*") || allthatapply.Contains(checkProcess, StringComparer.OrdinalIgnoreCase))
			{
				return true;
			}

			return false;
		}


	}

}
