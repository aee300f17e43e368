/*
 * Base for actions that store a result in the variable named by TargetVariableName and expose the
 * variables they produce through IOutputVariables. ToString renders the target as an underlined
 * HTML fragment followed by an arrow.
 */
using Newtonsoft.Json;
using System.Text;

namespace Elvetix.Core.ProcessAutomation
{
    public abstract class ActionWithTargetVariable : Action, IOutputVariables
    {
        public string TargetVariableName { get; set; }

        [JsonIgnore]
        public abstract ValueDescriptions OutputVariables { get; }

        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.AppendFormat(@"<span style=""text-decoration:underline;"">{0}</span> ← ", TargetVariableName);
            return sb.ToString();
        }
    }
}
