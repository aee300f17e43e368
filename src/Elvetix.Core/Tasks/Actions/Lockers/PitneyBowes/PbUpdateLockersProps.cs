/*
 * Settings for the Pitney Bowes locker update action, which names the service account to use by id
 * and keeps its name for display.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Core.Tasks.Actions.Lockers.PitneyBowes
{
    [Serializable]
    [DataContract]
    [ZenneRixTaskAction("PbUpdateLockers", "Pitney Bowes Update Lockers",
        GroupName = "Pitney Bowes Lockers",
        SupportedInput = new[] { ActionDataTypes.Any },
        Description = "This retreives latest locker changes from the Pitney Bowes system and updates information in the Intra System.")]
    public class PbUpdateLockersProps : TaskActionPropertiesBase
    {
        [DataMember]
        [TaskProperty]
        public int PbServiceAccountId { get; set; }

        [DataMember]
        [TaskProperty]
        public string PbServiceAccountName { get; set; }

        // Shows only the account name, so ToString returns null when PbServiceAccountName is
        // unset.
        public override string ToString()
        {
            return PbServiceAccountName;
        }
    }
}
