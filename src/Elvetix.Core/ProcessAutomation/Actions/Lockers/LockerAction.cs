/*
 * Base for locker actions. It carries a service account id and publishes one result variable whose
 * label comes from the runtime type name: a class named FooAction gets "FooAction Result".
 */
using Elvetix.Core.ProcessAutomation.Actions.Lockers.VarioCube;
using Elvetix.Core.ServiceAccounts;

namespace Elvetix.Core.ProcessAutomation.Actions.Lockers
{
	public class LockerAction : ActionWithTargetVariable
	{
		public string ServiceAccountId { get; set; }

		public override ValueDescriptions OutputVariables
		{
			get
			{
				return new ValueDescriptions()
				{
					new VariableDescription(TargetVariableName, $"{GetType().Name} Result")
					{
						Source = this
					}
				};
			}
		}
	}
}
