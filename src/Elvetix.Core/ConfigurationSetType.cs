/*
 * Names configuration set types as string constants and recognizes the automation ones, which
 * share one prefix followed by a process name.
 */
using System;

namespace Elvetix.Core
{
	public static class ConfigurationSetType
	{
		public const string MobileDelivery = "MobileDelivery";
		public const string PickupList = "PickupList";
		public const string BarcodeWhitelist = "BarcodeWhitelist";
		public const string DesktopCustomRecipientView = "DesktopCustomRecipientView";

		public const string ItemVarSets = "ItemVarSets";

		public const string MobileProcessAutomation_Receive = "MobileProcessAutomation-Receive";
		public const string MobileProcessAutomation_Sort = "MobileProcessAutomation-Sort";
		public const string MobileProcessAutomation_Pickup = "MobileProcessAutomation-Pickup";
		public const string MobileProcessAutomation_Deliver = "MobileProcessAutomation-Deliver";

		public const string MobileProcessAutomation_Automation = "MobileProcessAutomation-Automation";

		public static bool IsAutomationConfigSetType(string configSetType)
		{
			// The prefix test ignores case, so "mobileprocessautomation-Sort" also counts as an
			// automation type.
			return configSetType.StartsWith("MobileProcessAutomation-", StringComparison.OrdinalIgnoreCase);
		}

		public static string GetAutomationProcessType(string configSetType)
		{
			if (!IsAutomationConfigSetType(configSetType))
			{
				return null;
			}

			// Returns the text after the prefix, e.g. "MobileProcessAutomation-Sort" gives "Sort",
			// equal to ClientProcessType.Sort; non-automation types give null.
			return configSetType.Substring("MobileProcessAutomation-".Length);
		}
	}
}
