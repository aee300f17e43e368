/*
 * Trigger started on demand in any Android or iOS process, with declared input and output
 * parameters. Each input parameter becomes a writable variable for rules, while the output
 * parameters appear only in ToString.
 */
using System.Collections.Generic;
using System.Text;

namespace Elvetix.Core.ProcessAutomation.Triggers {

	[SupportsClientProcess(ZenneRixClientType.Mobile_Android, "*")]
	[SupportsClientProcess(ZenneRixClientType.Mobile_iOS, "*")]
    [Trigger("ManualTrigger")]
    public class ManualTrigger : Trigger {

        /// <summary>
        /// Starts with empty lists; the setters still allow null, which OutputVariables and
        /// ToString check for.
        /// </summary>
        public ManualTrigger() {
            this.InputParameters = new List<ParameterDefinition>();
            this.OutputParameters = new List<ParameterDefinition>();
        }

        public List<ParameterDefinition> InputParameters { get; set; }

        public List<ParameterDefinition> OutputParameters { get; set; }

        public override ValueDescriptions OutputVariables {
            get {
                ValueDescriptions list = new ValueDescriptions();

                if(this.InputParameters != null) {
                    foreach (ParameterDefinition param in this.InputParameters) {
                        list.Add(new VariableDescription(param.Name) { CanWrite = true, Source = this });
                    }
                }

                return list;
            }
        }

        public override string ToString() {

            // Builds HTML for display. Example: one input a with default 1 and no outputs gives
            // "<b>Input Parameters:</b><br/>• a ← 1<br/><b>Output Parameters:</b><br/>None".
            StringBuilder sb = new StringBuilder();
                                    
            sb.Append("<b>Input Parameters:</b>");
            if(this.InputParameters == null || this.InputParameters.Count == 0) {
                sb.Append("<br/>None");
            } else {
                foreach(var param in this.InputParameters) {
                    sb.Append("<br/>• " + param.Name + " ← " + param.DefaultValue);
                }
            }

            sb.Append("<br/>");
            sb.Append("<b>Output Parameters:</b>");
            if(this.OutputParameters == null || this.OutputParameters.Count == 0) {
                sb.Append("<br/>None");
            } else {
                foreach(var param in this.OutputParameters) {
                    sb.Append("• " + param.Name + " ← " + param.DefaultValue + "<br/>");
                }
            }
            return sb.ToString();
        }
    }
}
