/*
 * Stores Value in the target variable; Value is also the only referenced field, and ToString
 * appends it to the base text.
 */
using Elvetix.Core.ObjectSerializer;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class SetVariableAction : ActionWithTargetVariable
	{
		public string Value { get; set; }
		public override string ToString()
		{
			return base.ToString() + Value;
		}

		public override ValueDescriptions OutputVariables
		{
			get
			{
				return new ValueDescriptions { new VariableDescription( TargetVariableName ) { Source = this } };
			}
		}

		public override string[] ReferenceFields
		{
			get
			{
				return new[] { Value };
			}
		}
	}
}
