/*
 * Describes one ManualTrigger parameter: its name, required flag and default value.
 */
namespace Elvetix.Core.ProcessAutomation {
    public class ParameterDefinition {

        public string Name { get; set; }

        public bool Required { get; set; }

        public string DefaultValue { get; set; }
    }
}
