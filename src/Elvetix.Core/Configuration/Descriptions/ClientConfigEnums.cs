using System;
using System.Collections.Generic;

namespace Elvetix.Core.Configuration.Descriptions
{
	public enum SettingGroupType
	{
		/// <summary>
		/// Only ItemVar has an explicit value. The others are 1 and 2 by their position.
		/// </summary>
		ItemVar = 0, // "Multiples"
		HistoryVar,
		RecipVar
	}

	public enum SettingValueType
	{
		Int32 = 0,
		String,
		Boolean,
		List,
		Object,
		HighlightRules,
		Recipient,
		/// <summary>The values of a list are the members of an enum.</summary>
		Enumeration,
		/// <summary>A choice from a list: the same as List.</summary>
		Dropdown = List
	}

	public enum SpecialValueListType
	{
		None = 0,
		StatusList,
		StatusIdList,
		DesktopLabelList,
		HistoryVarValues,
		ItemVarValues,
		ValueListValues,
		ScreenLayoutList,
		Reports,
		ProfileList,
		TimeZones,
		Usernames,
		ServiceAccounts,
		UserGroups,
		DesktopAdvancedRelationshipList,
		ClientProcesses,
		ConfigurationSet,
		ClientProcessAutomationRuleList
	}

	/// <summary>
	/// The values are implicit, so the order of members fixes their numbers.
	/// </summary>
	public enum ValueListItemEnumerationType {
		Unspecified,
		ItemVars,
		HistoryVars,
		RecipVars,
		LocalPrinters
	}
}

namespace Elvetix.Core.Configuration.Settings
{
	public enum AlertType
	{
		None = 0,
		Audio = 1,
		MessageBox = 2,
		Sound = Audio,
		Popup = MessageBox
	}

	public enum CarrierRelRequirementType
	{
		/// <summary>No requirement</summary>
		None,
		/// <summary>The Carrier must be entered</summary>
		Required,
		/// <summary>The Carrier must be entered, and a "No Tracking Number Scenario" is available when available</summary>
		RequiredWithPrompt
	}
}
