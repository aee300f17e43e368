/*
 * Declares three rule-running action types. Two are empty subclasses of ExecuteRuleActionBase that
 * differ only in the client platforms their attributes list. ExecuteRuleAction stands alone and
 * keys its inputs and outputs by name in string dictionaries.
 */
using System;
using System.Collections.Generic;
using Elvetix.Core.ObjectSerializer;
using Newtonsoft.Json;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	public class ExecuteConfigSetRuleAction : ExecuteRuleActionBase
	{

	}

	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class ExecuteProcessRuleAction : ExecuteRuleActionBase
	{

	}

	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class ExecuteRuleAction : Action
	{
		public ExecuteRuleAction()
		{
			// Both dictionaries ignore key case, so "Qty" and "qty" are the same entry.
			InputValues = new Dictionary<string, string>( StringComparer.OrdinalIgnoreCase );
			OutputValues = new Dictionary<string, string>( StringComparer.OrdinalIgnoreCase );
		}

		/// <summary>
		/// Json.NET skips Rule, so after a round trip only RuleId and ConfigSetId identify the
		/// rule, and both may be null.
		/// </summary>
		[JsonIgnore]
		public AutomationRule Rule { get; set; }
		public int? RuleId { get; set; }
		public int? ConfigSetId { get; set; }
		public Dictionary<string, string> InputValues { get; set; }
		public Dictionary<string, string> OutputValues { get; set; }

		public override string[] ReferencedVariables => base.ReferencedVariables;
	}

}
