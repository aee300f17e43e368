/*
 * Condition on a named field having focus, serialized as fieldfocused with the field name as its
 * only argument and read back the same way.
 */
namespace Elvetix.Core.ProcessAutomation.Conditions
{
	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "*")]
	[SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "*")]
    [Condition("Field Focused", ExpressionNames = new string[] { "fieldfocused" })]
    public class FieldFocusedCondition : Condition
    {
        public FieldFocusedCondition()
        {
        }

        public FieldFocusedCondition(string fieldname)
        {
            FieldName = fieldname;
        }

        public string FieldName { get; set; }

        public override string ToString()
        {
            // The name is wrapped in HTML bold tags, so the display text holds markup, as
            // LogicalCondition.ToString does with its separators.
            return string.Format("<b>{0}</b> field focused", FieldName);
        }

        public override string Serialize()
        {
            return Serialize("fieldfocused", FieldName);
        }

        public override bool Deserialize(string conditionName, params string[] args)
        {
            // Lower-casing makes the match case-insensitive; any other name returns false so the
            // parser can try another type.
            if (conditionName.ToLower() == "fieldfocused")
            {
                AssertArgumentCount(args, 1);
                FieldName = args[0];
            }
            else
            {
                return false;
            }

            return true;
        }
    }
}
