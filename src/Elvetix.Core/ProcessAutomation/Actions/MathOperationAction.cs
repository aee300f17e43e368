/*
 * Holds two operand strings and a MathOperation, and publishes the outcome in the target variable.
 */
namespace Elvetix.Core.ProcessAutomation.Actions
{
	[SupportsClientProcess( ZenneRixClientType.Mobile_Android, "*" )]
	[SupportsClientProcess( ZenneRixClientType.Mobile_iOS, "*" )]
	public class MathOperationAction : ActionWithTargetVariable
	{
		public string LeftOperand { get; set; }
		public string RightOperand { get; set; }

		public MathOperation Operation { get; set; }
		public override ValueDescriptions OutputVariables
		{
			get
			{
				return new ValueDescriptions
				{
					new VariableDescription( TargetVariableName ) { Source = this }
				};
			}
		}

		/// <summary>
		/// Lists both operands, left first, including null ones.
		/// </summary>
		public override string[] ReferenceFields
		{
			get
			{
				return new[] { LeftOperand, RightOperand };
			}
		}		
	}
}
