/*
 * Settings for an email notification action whose address, subject and message fields accept
 * templates. Time zone and culture are stored as ids and resolved on each read, falling back to
 * the machine's local zone and the current culture. Validate checks that each attachment names a
 * file output variable of an earlier action. EmailAttachment records that variable and a display
 * name and copies itself through its own key-value serialization.
 */
using System;
using System.Globalization;
using System.Runtime.Serialization;
using Elvetix.Core.Email;
using Elvetix.Core.Global;

namespace Elvetix.Core.Tasks.Actions
{
    [Serializable]
    [ZenneRixTaskAction("SendEmail", "Send Email",
        GroupName = "Notification Actions",
        SupportedInput = new[] { ActionDataTypes.Any })]
    public class SendEmailActionProps : TaskActionPropertiesBase
    {
        [TaskProperty("To", true)]
        [SupportsTemplates]
        public string ToAddress { get; set; }

        [TaskProperty("From", false)]
        [SupportsTemplates]
        public string FromAddress { get; set; }

        [TaskProperty("Bcc", false)]
        [SupportsTemplates]
        public string BccAddress { get; set; }

        [TaskProperty("Cc", false)]
        [SupportsTemplates]
        public string CcAddress { get; set; }

        [TaskProperty("Subject", false)]
        [SupportsTemplates]
        public string Subject { get; set; }

        [TaskProperty("Message", false)]
        [SupportsTemplates]
        public string Message { get; set; }

        [TaskProperty("SendMode", false, DefaultValue = EmailSendMode.SendImmediately)]
        public EmailSendMode SendMode { get; set; }
        
        [TaskProperty("Attachments", Required = false)]
        public EmailAttachment[] Attachments { get; set; }

        [TaskProperty("BodyType", Required = false, DefaultValue = EmailBodyType.Html)]
        public EmailBodyType BodyType { get; set; }

        [TaskProperty("CultureId", false)]
        public int? CultureId { get; set; }
        
        [TaskProperty("TimeZone", false)]
        public string TimeZoneId { get; set; }

        // An id unknown to the system makes FindSystemTimeZoneById throw
        // TimeZoneNotFoundException; there is no fallback to the local zone.
        public TimeZoneInfo TimeZone
        {
            get
            {
                if (string.IsNullOrEmpty(TimeZoneId))
                    return TimeZoneInfo.Local;

                return TimeZoneInfo.FindSystemTimeZoneById(TimeZoneId);
            }
        }

        // CultureId is passed to CultureInfo as a culture identifier, and an unsupported number
        // makes that constructor throw CultureNotFoundException.
        public CultureInfo Culture
        {
            get
            {
                if (CultureId == null)
                    return CultureInfo.CurrentCulture;

                return new CultureInfo(CultureId.Value);
            }
        }


        // Stops at the first attachment whose VariableName TaskHelper.HasFileOuputVar rejects
        // against priorActions and names it in message. A null or empty Attachments array passes
        // with message left null.
        public override bool Validate(TaskActionPropertiesBase[] priorActions, out string message)
        {
            message = null;
            if(Attachments != null)
            {
                foreach (var emailAttachment in Attachments)
                {
                    if (!TaskHelper.HasFileOuputVar(priorActions, emailAttachment.VariableName))
                    {
                        message = "Invalid Email File attachment: " + emailAttachment.VariableName;
                        return false;
                    }
                }
            }
            return true;
        }

        public override string ToString()
        {
            return "Send Email to " + ToAddress;
        }
    }

    [Serializable]
    [DataContract]
    public class EmailAttachment : ISerialize
    {
        public EmailAttachment()
        {
        }

        /// <summary>
        /// Copies the source by round-tripping it through Serialize and Deserialize, so only what
        /// SimpleKeyValueSerializer writes and reads is carried over.
        /// </summary>
        public EmailAttachment(EmailAttachment attachment)
        {
            Deserialize(attachment.Serialize());
        }


        [DataMember]
        public string VariableName { get; set; }

        [DataMember]
        public string DisplayName { get; set; }

        public override string ToString()
        {
            return Serialize();
        }

        public string Serialize()
        {
            return SimpleKeyValueSerializer.Serialize(this);
        }

        public void Deserialize(string serializedData)
        {
            SimpleKeyValueSerializer.Deserialize(this, serializedData);
        }
    }
}
