/*
 * Condition on a variable name, serialized as variableexists with the name as its one argument;
 * Deserialize reads the same form back and returns false for any other name so another type can be
 * tried.
 */
namespace Elvetix.Core.ProcessAutomation.Conditions
{
	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "*")]
	[SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "*")]
	public class VariableExistsCondition : Condition
    {

        public string VariableName { get; set; }

        public override string ToString()
        {
            return base.ToString();
        }

        public override string Serialize()
        {
            return Serialize("variableexists", VariableName);
        }

        public override bool Deserialize(string conditionName, params string[] args)
        {
            if (conditionName.ToLower() == "variableexists")
            {
                AssertArgumentCount(args, 1);
                VariableName = args[0];
            }
            else
            {
                return false;
            }

            return true;
        }
    }
}
