/*
 * Settings for the Abort action, which compares Parameter against Value using Condition. Its
 * registered description says it aborts later actions when that comparison holds, and ToString
 * renders the rule as text.
 */
using System.ComponentModel;
using System.Runtime.Serialization;
namespace Elvetix.Core.Tasks.Actions
{
    [ZenneRixTaskAction("Abort", "Abort Action", Description = "Aborts any subsequent actions when this condition is true.", SupportedInput = new[] { ActionDataTypes.Any })]
    public class AbortActionProps : TaskActionPropertiesBase
    {
        [DataMember]
        public string Parameter { get; set; }
        [DataMember]
        public CompareCondition Condition { get; set; }
        [DataMember]
        public string Value { get; set; }
        public override string ToString()
        {
            // The middle word is the Description attribute of the chosen condition member; without
            // one it is null, and string.Format leaves an empty gap between two spaces.
            return string.Format("{0} {1} {2}", Parameter, SharedUtils.GetSingleAttribute<DescriptionAttribute>(Condition)?.Description, Value);
        }
    }
}
