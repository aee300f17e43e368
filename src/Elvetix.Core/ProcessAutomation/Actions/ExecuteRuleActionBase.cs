/*
 * Base for the rule-running actions. It identifies the rule by a required id, carries an optional
 * loaded Rule that JSON skips, and keeps input and output parameter lists that start empty.
 */
using System;
using System.Collections.Generic;
using Elvetix.Core.ObjectSerializer;
using Newtonsoft.Json;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	public abstract class ExecuteRuleActionBase : Action
	{
		public ExecuteRuleActionBase()
		{
			InputValues = new List<ParameterDefinition>();
			OutputValues = new List<ParameterDefinition>();
		}

		[JsonIgnore]
		public AutomationRule Rule { get; set; }
		public int RuleId { get; set; }

		public List<ParameterDefinition> InputValues { get; set; }
		public List<ParameterDefinition> OutputValues { get; set; }

		/// <summary>
		/// Uses the rule's name when Rule is loaded, otherwise the id. For example, Rule null and
		/// RuleId 7 give "Execute Rule  with Id: 7".
		/// </summary>
		public override string ToString()
		{
			var text = "Execute Rule ";
			if( Rule != null )
				text = $"{text}'{Rule.Name}'";
			else
				text = $"{text} with Id: " + RuleId;
			return text;
		}
	}
}
