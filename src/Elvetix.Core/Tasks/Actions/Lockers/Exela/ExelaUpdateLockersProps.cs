/*
 * Settings for the Exela locker update action, which names a service account by id and keeps its
 * name for display, along with a LockerId value.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Core.Tasks.Actions.Lockers.Exela
{
    [Serializable]
    [DataContract]
    [ZenneRixTaskAction("ExelaUpdateLockers", "Exela Update Lockers",
        GroupName = "Exela Lockers",
        SupportedInput = new[] { ActionDataTypes.Any },
        Description = "This retreives latest locker changes from the Exela system and updates information in the Intra System.")]
    public class ExelaUpdateLockersProps : TaskActionPropertiesBase
    {
        [DataMember]
        [TaskProperty]
        public int ExelaServiceAccountId { get; set; }

        [DataMember]
        [TaskProperty]
        public string LockerId { get; set; }

        [DataMember]
        [TaskProperty]
        public string ExelaServiceAccountName { get; set; }

        // Shows only the account name, so ToString returns null when ExelaServiceAccountName is
        // unset.
        public override string ToString()
        {
            return ExelaServiceAccountName;
        }
    }
}
