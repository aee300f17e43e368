/*
 * Reads a named field into the target variable. OutputVariables is null, not an empty list, when
 * no target name is set, so callers must allow for null. ToString shows the bold friendly name
 * after the base text.
 */
using System;
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class GetFieldValueAction : ActionWithTargetVariable
	{
		public string FieldName { get; set; }
		public string FriendlyFieldName { get; set; }

		public override ValueDescriptions OutputVariables
		{
			get
			{
				if( String.IsNullOrEmpty( TargetVariableName ) )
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
