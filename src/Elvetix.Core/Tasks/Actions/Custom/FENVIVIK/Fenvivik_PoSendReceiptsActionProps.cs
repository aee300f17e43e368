/*
 * Holds the settings for an action that sends purchase order receipts: a service address, a
 * username and a password, each a required, serialized task property.
 */
using System;
using System.Runtime.Serialization;
using Elvetix.Core.Configuration;

namespace Elvetix.Core.Tasks.Actions.Custom.FENVIVIK
{
    /// <summary>
    /// Offered only when the custom version setting is FENVIVIK.
    /// </summary>
    [Serializable]
    [DataContract]
    [ZenneRixTaskAction("FENVIVIK_PoSendReceipts", "FENVIVIK PO Send Receipts",
        GroupName = "FENVIVIK",
        CustomVersion = Configuration.Settings.CustomVersion.FENVIVIK)]
    public class Fenvivik_PoSendReceiptsActionProps : TaskActionPropertiesBase
    {
        /// <summary>
        /// These three properties use the same keys as the load action's, but this class defines no
        /// ToString of its own.
        /// </summary>
        [DataMember]
        [TaskProperty("ServiceUrl", Required = true)]
        public string ServiceUrl { get; set; }

        [DataMember]
        [TaskProperty("Username", Required = true)]
        public string Username { get; set; }

        [DataMember]
        [TaskProperty("Password", Required = true)]
        public string Password { get; set; }
    }
}
