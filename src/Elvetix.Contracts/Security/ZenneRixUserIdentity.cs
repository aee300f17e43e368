/*
 * Serializable IIdentity describing a caller: user name, profile and group IDs, admin flag,
 * system-user type, authentication outcome, authentication kind and session ID. Values are set at
 * construction and exposed read-only, and the derived checks (authenticated, system user, profile
 * admin, e-mail service user, group member) are computed from those stored fields. The internal
 * fields carry DataMember, so the whole state is serialized directly rather than through the
 * properties.
 */
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Data.SystemUsers;
using System.Runtime.Serialization;
using System.Security.Principal;

namespace Elvetix.Contracts.Security
{
    /// <summary>
    /// Represents a user for the purposes of security
    /// </summary>
    [DataContract]
    public class ZenneRixUserIdentity : IIdentity
    {
        [DataMember]
        internal int _profileID;

        [DataMember]
        internal int _groupUserId;

        [DataMember]
        internal string _userName;

        [DataMember]
        internal bool _isAdmin;

        [DataMember]
        internal IntraSystemUserType _systemUserType;

        /// <summary>
        /// Holds the outcome even on success; IsAuthenticated is true only when it equals Success.
        /// </summary>
        [DataMember]
        internal IntraAuthenticationStatus _authFailReason;

        [DataMember]
        internal bool _bIsWindowsIdentity;

        [DataMember]
        internal string _authType;

        /// <summary>
        /// Set only by the parameterless constructor; the full constructor leaves it false.
        /// </summary>
        [DataMember]
        internal bool _bIsAnonymous;

        [DataMember]
        internal string _sessionId;

        /// <summary>
        /// Creates a user for the purposes of security
        /// </summary>
        public ZenneRixUserIdentity()
        {
            // An anonymous identity has status Unspecified, so IsAuthenticated reports false, and
            // all IDs stay at zero.
            _bIsAnonymous = true;
            _authFailReason = IntraAuthenticationStatus.Unspecified;
        }

        public ZenneRixUserIdentity(bool isWindowsIdentity, string username,
            int profileID, int groupUserId,
            bool isAdmin, IntraSystemUserType systemUserType,
            IntraAuthenticationStatus authFailReason, string sessionId)
        {
            // The authentication type follows the Windows flag: "NTLM" for Windows logins and
            // "ZenneRix" for all others.
            _bIsWindowsIdentity = isWindowsIdentity;
            if (_bIsWindowsIdentity)
                _authType = "NTLM";
            else
                _authType = "ZenneRix";

            _userName = username;
            // Any status other than Success yields an identity whose IsAuthenticated is false,
            // though it still carries the name, IDs and session.
            _authFailReason = authFailReason;

            _isAdmin = isAdmin;
            _profileID = profileID;
            _groupUserId = groupUserId;
            _systemUserType = systemUserType;

            _sessionId = sessionId;
        }

        public static ZenneRixUserIdentity GetAnonymous()
        {
            // Each call builds a new anonymous identity.
            return new ZenneRixUserIdentity();
        }

        public bool IsAnonymous
        {
            get
            {
                return _bIsAnonymous;
            }
        }

        public string AuthenticationType
        {
            get
            {
                return _authType;
            }
        }

        public bool IsWindowsIdentity
        {
            get
            {
                return _bIsWindowsIdentity;
            }
        }

        public bool IsAuthenticated
        {
            get
            {
                // Derived from the stored status rather than kept as a separate flag.
                return AuthenticationFailReason == IntraAuthenticationStatus.Success;
            }
        }

        public IntraAuthenticationStatus AuthenticationFailReason
        {
            get
            {
                return _authFailReason;
            }
        }

        public string Name
        {
            get
            {
                return _userName;
            }
        }

        public bool IsSystemUser
        {
            get
            {
                // Any system-user type other than None counts as a system user.
                return _systemUserType != IntraSystemUserType.None;
            }
        }

        public IntraSystemUserType SystemUserType
        {
            get
            {
                return _systemUserType;
            }
        }

        public bool IsProfileAdmin
        {
            get
            {
                return _systemUserType == IntraSystemUserType.ProfileAdministrator;
            }
        }

        public bool IsAdmin
        {
            get
            {
                return _isAdmin;
            }
            // The constructor writes the field directly, so this private setter is not its path
            // for setting the flag.
            private set
            {
                _isAdmin = value;
            }
        }

        public bool IsEmailServiceUser
        {
            get
            {
                return _systemUserType == IntraSystemUserType.EmailService;
            }
        }

        public int GroupUserID
        {
            get
            {
                return _groupUserId;
            }
        }

        public bool IsIntraUser
        {
            get
            {
                // A group user ID of zero or below, as on an anonymous identity, means not an
                // intra user.
                return this.GroupUserID > 0;
            }
        }

        public int ProfileID
        {
            get
            {
                return _profileID;
            }
        }

        public string SessionId
        {
            get
            {
                return _sessionId;
            }
        }
    }
}
