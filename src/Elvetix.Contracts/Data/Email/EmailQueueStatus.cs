/*
 * Outcome codes for a queued message. Members are numbered implicitly, so Sent is zero and is also
 * the value of an unset field.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Email
{
    [DataContract]
    public enum EmailQueueStatus
    {
        [EnumMember]
        Sent,
        [EnumMember]
        NotSent,
        [EnumMember]
        InvalidEmailAddress,
        [EnumMember]
        SmtpConnnectionError,
        [EnumMember]
        SmtpAuthenticationFailure,
        [EnumMember]
        SmtpProtocolError,
        [EnumMember]
        UnspecifiedError,
        [EnumMember]
        EmailCreationError,
        [EnumMember]
        SmsSendError,
    }
}
