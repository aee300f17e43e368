/*
 * Settings for the VarioCube delivery update action, which names the service account to use by id
 * and keeps its name for display.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Core.Tasks.Actions.Lockers.VarioCube
{
    [Serializable]
    [DataContract]
    [ZenneRixTaskAction("VarioCubeUpdateDeliveries", "VarioCube Update Deliveries",
        GroupName = "VarioCube Lockers",
        SupportedInput = new[] { ActionDataTypes.Any },
        Description = "This updates the VarioCube deliveries of the system.")]
    public class VarioCubeUpdateDeliveriesProps : TaskActionPropertiesBase
    {
        [DataMember]
        [TaskProperty]
        public int VarioCubeServiceAccountId { get; set; }

        [DataMember]
        [TaskProperty]
        public string VarioCubeServiceAccountName { get; set; }

        // Shows only the account name, so ToString returns null when VarioCubeServiceAccountName
        // is unset.
        public override string ToString()
        {
            return VarioCubeServiceAccountName;
        }
    }
}
