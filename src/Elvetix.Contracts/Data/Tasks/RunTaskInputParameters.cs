/*
 * Request to run one task for a profile, naming the trigger and an optional scheduled time
 * alongside the actual start time.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Tasks
{
    [DataContract]
    public class RunTaskInputParameters
    {
        public RunTaskInputParameters()
        {
            // A run counts as manual unless the caller sets another trigger type.
            TriggerType="Manual";
        }

        [DataMember]
        public int ProfileId { get; set; }

        [DataMember]
        public int TaskId   { get; set; }

        [DataMember]
        public string TriggerId { get; set; }

        [DataMember]
        public String TriggerType { get; set; }

        [DataMember]
        public DateTime? ScheduleDateTime { get; set; }

        [DataMember]
        public DateTime ActualStartTime { get; set; }
    }
}
