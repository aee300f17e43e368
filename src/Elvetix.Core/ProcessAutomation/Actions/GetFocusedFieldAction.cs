/*
 * Reads the focused field into the target variable, limited to the Receive, Sort, Pickup and
 * Deliver processes. A missing target name makes OutputVariables null. ToString appends the bold
 * friendly field name to the base text.
 */
using System;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "Receive,Sort,Pickup,Deliver" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "Receive,Sort,Pickup,Deliver" )]
	public class GetFocusedFieldAction : ActionWithTargetVariable
	{
		public string FieldName { get; set; }
		public string FriendlyFieldName { get; set; }

		public override ValueDescriptions OutputVariables
		{
			get
			{
				if ( String.IsNullOrEmpty( TargetVariableName ) )
					return null;
				return new ValueDescriptions { new VariableDescription( TargetVariableName ) { Source = this } };
			}
		}

		public override string ToString()
		{
			return base.ToString() + "<b>" + FriendlyFieldName + "</b>";
		}
	}
}
