/*
 * Holds the settings for an SMS action that accepts any input: recipient number, carrier id,
 * message text and a length limit. ToString names the recipient and the carrier.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Core.Tasks.Actions
{
    [Serializable]
    [DataContract]
    [ZenneRixTaskAction("SendSms", "Send SMS",
        GroupName = "Notification Actions",
        SupportedInput = new[] { ActionDataTypes.Any })]
    public class SendSmsActionProps : TaskActionPropertiesBase
    {
        // PhoneNumber and Message take templates; CarrierId does not.
        [DataMember]
        [TaskProperty("PhoneNumber", Required = true)]
        [SupportsTemplates]
        public string PhoneNumber { get; set; }

        [DataMember]
        [TaskProperty("CarrierId", Required = true)]
        public string CarrierId { get; set; }

        [DataMember]
        [TaskProperty("Message", Required = true)]
        [SupportsTemplates]
        public string Message { get; set; }

        // The key "MaxMessageLength" is separate from the key used by CarrierId above.
        [DataMember]
        [TaskProperty("MaxMessageLength", DefaultValue = 320)]
        public int MaxMessageLength { get; set; }

        public override string ToString()
        {
            // Null values format as empty text, so with both unset this gives "Send SMS to  ()".
            return string.Format("Send SMS to {0} ({1})", PhoneNumber, CarrierId);
        }
    }
}
