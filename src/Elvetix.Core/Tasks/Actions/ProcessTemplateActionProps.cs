/*
 * Holds the template text for an action that takes a data table, number or string as input and
 * gives a string as output.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Core.Tasks.Actions
{
    /// <summary>
    /// Template has no Required flag and no default value set.
    /// </summary>
    [Serializable]
    [DataContract]
    [ZenneRixTaskAction("ProcessTemplate", "Process Template Action",
        GroupName = "Tasks",
        SupportedInput = new[] { ActionDataTypes.DataTable, ActionDataTypes.Number, ActionDataTypes.String },
        SupportedOutput = ActionDataTypes.String)]
    public class ProcessTemplateActionProps : TaskActionPropertiesBase
    {
        // This is included in data contract serialization.
        [DataMember]
        [TaskProperty("Template")]
        public string Template { get; set; }
    }
}
