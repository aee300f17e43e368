using System;
using System.Linq;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Groups
{
    /// <summary>
    /// The password policy of a profile; CheckRequirements tells which rules a password breaks.
    /// </summary>
    [DataContract]
    public class PasswordRequirements
    {
        [DataMember]
        public int MinLength { get; set; }

        [DataMember]
        public int MinRequiredDigits { get; set; }

        [DataMember]
        public int MinRequiredLetters { get; set; }

        [DataMember]
        public int MinRequiredLowercaseLetters { get; set; }

        [DataMember]
        public int MinRequiredUppercaseLetters { get; set; }

        [DataMember]
        public int MinRequiredSpecialCharacters { get; set; }

        /// <summary>
        /// No run of 3 or more identical characters.
        /// </summary>
        [DataMember]
        public bool DenyConsecutiveCharacters { get; set; }

        public bool AreDigitsRequired { get { return MinRequiredDigits > 0; } }

        public bool AreLettersRequired { get { return MinRequiredLetters > 0; } }

        public bool AreLowercaseLettersRequired { get { return MinRequiredLowercaseLetters > 0; } }

        public bool AreUppercaseLettersRequired { get { return MinRequiredUppercaseLetters > 0; } }

        public bool AreSpecialCharactersRequired { get { return MinRequiredSpecialCharacters > 0; } }

        /// <summary>
        /// Returns NoError when the password meets every rule, else the broken rules combined.
        /// </summary>
        public PasswordRequirementsFailureReasons CheckRequirements(string password)
        {
            if (string.IsNullOrEmpty(password))
                return PasswordRequirementsFailureReasons.NoPasswordSpecified;

            var reasons = PasswordRequirementsFailureReasons.NoError;
            if (password.Length < MinLength)
                reasons |= PasswordRequirementsFailureReasons.MinLengthNotMet;
            if (password.Count(char.IsDigit) < MinRequiredDigits)
                reasons |= PasswordRequirementsFailureReasons.MinRequiredDigitsNotMet;
            if (password.Count(char.IsLetter) < MinRequiredLetters)
                reasons |= PasswordRequirementsFailureReasons.MinRequiredLettersNotMet;
            if (password.Count(char.IsLower) < MinRequiredLowercaseLetters)
                reasons |= PasswordRequirementsFailureReasons.MinRequiredLowercaseLettersNotMet;
            if (password.Count(char.IsUpper) < MinRequiredUppercaseLetters)
                reasons |= PasswordRequirementsFailureReasons.MinRequiredUppercaseLettersNotMet;
            if (password.Count(c => !char.IsLetterOrDigit(c)) < MinRequiredSpecialCharacters)
                reasons |= PasswordRequirementsFailureReasons.MinRequiredSpecialCharsNotMet;
            if (DenyConsecutiveCharacters)
            {
                for (int i = 2; i < password.Length; i++)
                {
                    if (password[i] == password[i - 1] && password[i] == password[i - 2])
                    {
                        reasons |= PasswordRequirementsFailureReasons.ConsecutiveCharactersNotAllowed;
                        break;
                    }
                }
            }
            return reasons;
        }

        /// <summary>
        /// True when the password holds the given text, e.g. the user name.
        /// </summary>
        public static bool PasswordContains(string password, string text, bool ignoreCase)
        {
            if (string.IsNullOrEmpty(password) || string.IsNullOrEmpty(text))
                return false;
            return password.IndexOf(text, ignoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal) >= 0;
        }
    }
}
