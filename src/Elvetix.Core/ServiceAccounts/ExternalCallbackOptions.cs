/*
 * Holds settings for handling an external callback. They cover which field identifies a recipient,
 * the signing behavior, a default group id plus a string-keyed map of default group ids, and
 * whether a missing user or recipient is created or login is refused.
 */
using System.Collections.Generic;

namespace Elvetix.Core.ServiceAccounts
{
    public class ExternalCallbackOptions
    {
        public string RecipientLookupField { get; set; }

        public string SigningBehavior { get; set; }

        public int DefaultGroupId { get; set; }

        public IDictionary<string, int> GlobalDefaultGroupIds { get; set; }

        public bool CreateUserIfNotFound { get; set; }

        public bool CreateRecipientIfNotFound { get; set; }

        public bool DisallowLoginIfNoRecipientFound { get; set; }

        public bool AutoLoginWithUsernameAttribute { get; set; }
    }
}
