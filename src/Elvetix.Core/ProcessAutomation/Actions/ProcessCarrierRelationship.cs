/*
 * Processes a carrier relationship for the Value text on Android and writes four sub-variables
 * under the target name.
 */
using Elvetix.Core.ConfigurationValues;

namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	public class ProcessCarrierRelationship : ActionWithTargetVariable
	{
		public bool ProcessPurolator { get; set; }

		public string Value { get; set; }

		/// <summary>
		/// Value is the only referenced field; the boolean setting is not included.
		/// </summary>
		public override string[] ReferenceFields => new[] { Value };
		
		public override ValueDescriptions OutputVariables
		{
			get
			{
				// For a target "cr", the names are cr.result, cr.carriername, cr.carriercode and
				// cr.truncatedvalue, in that order.
				return new ValueDescriptions
				{
					new VariableDescription( TargetVariableName + ".result", "Result" ) {Source = this,
						Description = "The result of processing the carrier relationship.  The value can be either 'true' or 'false'."},
					new VariableDescription( TargetVariableName + ".carriername", "Carrier Name" ) {Source = this,
						Description = "The name of the external carrier."},
					new VariableDescription( TargetVariableName + ".carriercode", "Carrier Code" ) {Source = this,
						Description = "The carrier code."},
					new VariableDescription( TargetVariableName + ".truncatedvalue", "Truncated Value" ) {Source = this,
						Description = "The result of the truncation."}
				};
			}
		}
	}
}
