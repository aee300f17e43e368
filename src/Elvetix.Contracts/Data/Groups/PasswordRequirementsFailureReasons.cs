using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Groups
{
    [DataContract]
    [Flags]
    public enum PasswordRequirementsFailureReasons
    {
        /// <summary>
        /// Bit flags; several failures can combine, for example 1 | 4 = 5.
        /// </summary>
        [EnumMember]
        None = 0,
        [EnumMember]
        MinLengthNotMet = 1,
        [EnumMember]
        MaxLengthExceeded = 2,
        [EnumMember]
        MinRequiredDigitsNotMet = 4,
        [EnumMember]
        MinRequiredLettersNotMet = 8,
        [EnumMember]
        MinRequiredUppercaseLettersNotMet = 16,
        [EnumMember]
        MinRequiredLowercaseLettersNotMet = 32,
        [EnumMember]
        NoPasswordSpecified = 64,
        [EnumMember]
        MinRequiredSpecialCharsNotMet = 128,
        /// <summary>
        /// 256 is a distinct bit, so this value does not overlap MinRequiredSpecialCharsNotMet
        /// or MinLengthNotMet; HasFlag checks can tell them apart.
        /// </summary>
        [EnumMember]
        ConsecutiveCharactersNotAllowed = 256,
        NoError = None,
    }
}
