/*
 * Email attachment modes with explicit values from 0 to 2, with None as the zero default.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Email
{
    [DataContract]
    public enum EmailAttachmentType
    {
        [EnumMember]
        None = 0,
        [EnumMember]
        Content = 1,
        [EnumMember]
        Attachment = 2
    }
}
