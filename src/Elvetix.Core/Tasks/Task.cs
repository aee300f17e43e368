using System.Runtime.Serialization;
using Elvetix.Core.Tasks.Triggers;

namespace Elvetix.Core.Tasks
{
    /// <summary>
    /// A server task: what starts it and the actions it runs in order. The trigger and actions are
    /// written with their "$type" keys (TaskTriggerJsonConverter, TaskActionJsonConverter).
    /// </summary>
    [DataContract]
    public class Task
    {
        [DataMember]
        public int TaskID { get; set; }

        [DataMember]
        public int ProfileID { get; set; }

        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public bool Enabled { get; set; }

        [DataMember]
        public TaskTriggerPropertiesBase Trigger { get; set; }

        [DataMember]
        public TaskActionPropertiesBase[] Actions { get; set; }
    }
}
