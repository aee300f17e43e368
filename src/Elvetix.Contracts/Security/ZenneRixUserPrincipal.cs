using Elvetix.Core;
using Elvetix.Core.Security;
using System;
using System.Runtime.Serialization;
using System.Security.Principal;
using System.Threading;

namespace Elvetix.Contracts.Security
{
    /// <summary>
    /// Represents a user and their roles for the purposes of security
    /// </summary>
    [DataContract]
    [KnownType(typeof(ZenneRixUserIdentity))]
    public class ZenneRixUserPrincipal : IPrincipal
    {
        [DataMember]
        internal ZenneRixUserIdentity _identity;

        /// <summary>
        /// The roles for this user (may be null for lazy loaded users)
        /// </summary>
        [DataMember]
        internal string[] _roles;

        static IntraAccessFunctionDescriptionCollection _accessDescriptions;
        /// <summary>
        /// The access descriptions load once per AppDomain; if this load throws, every later use of
        /// the type fails with TypeInitializationException.
        /// </summary>
        static ZenneRixUserPrincipal()
        {
            _accessDescriptions = SecurityHelper.GetAccessFunctionDescriptions();
        }

        /// <summary>
        /// Creates a user/is roles combo for the purposes of security
        /// </summary>
        /// <param name="identity"></param>
        /// <param name="roles"></param>
        public ZenneRixUserPrincipal(ZenneRixUserIdentity identity, string[] roles)
        {
            _identity = identity;

            // Role names are uppercased in the caller's array itself, not a copy, and a null entry
            // throws here.
            if(roles != null)
            {
                for(int i = 0; i < roles.Length; i++)
                {
                    roles[i] = roles[i].ToUpper();
                }
            }
            _roles = roles;
        }

        /// <summary>
        /// The principal object for the user making the current request, may be null if there isn't an authenticated user
        /// </summary>
        public static ZenneRixUserPrincipal Current
        {
            get
            {
                // Null when the thread principal is missing or of another type.
                return Thread.CurrentPrincipal as ZenneRixUserPrincipal;
            }
        }

        /// <summary>
        /// Gets a list of roles for this user
        /// </summary>
        public string[] Roles
        {
            get
            {
                EnsureRoles();
                return _roles;
            }
        }

        /// <summary>
        /// IPrincipal implementation
        /// </summary>
        /// <param name="role"></param>
        /// <returns></returns>
        public bool IsInRole(string role)
        {
            EnsureRoles();

            // Profile administrators and admins pass every role check, even when no roles are
            // loaded.
            if(ZenneRixUserIdentity.IsProfileAdmin)
                return true;

            if (ZenneRixUserIdentity.IsAdmin)
                return true;

            if (_roles == null)
                return false;

            // Throws on a null role; the uppercase call is redundant with the case-insensitive
            // comparison that follows.
            role = role.ToUpper();
            for(int i = 0; i < _roles.Length; i++)
            {
                if (string.Equals(_roles[i], role, StringComparison.OrdinalIgnoreCase))
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Used to quickly check access rights, rather than using the string version of IsInRole
        /// </summary>
        /// <param name="accessFunctions"></param>
        /// <returns></returns>
        public bool IsInRole(params ZenneRixAccessFunctions[] accessFunctions)
        {
            // A null or empty list grants nothing; any one matching function is enough to grant
            // access.
            if (accessFunctions == null)
                return false;

            foreach(ZenneRixAccessFunctions accessFunction in accessFunctions)
            {
                IntraAccessFunctionDescription description = _accessDescriptions.GetDescriptionById((int)accessFunction);
                string strRoleName = null;
                // Functions without a registered description fall back to the enum name, for
                // example ViewReports checks the role VIEWREPORTS.
                if (description == null)
                {
                    strRoleName = accessFunction.ToString().ToUpper();
                }
                else
                {
                    strRoleName = description.Name;
                }
                if (IsInRole(strRoleName))
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Ensures the _roles field is loaded, if it's lazy loaded, one should overrid
        /// this object in order to load roles in their object structure.
        /// </summary>
        protected virtual void EnsureRoles()
        {
            // Loaded roles are never reloaded; subclasses override this to fill _roles lazily.
            if (_roles != null)
                return;

            if (this.ZenneRixUserIdentity.IsWindowsIdentity)
            {

            }
        }

        /// <summary>
        /// Returns the casted over identity object
        /// </summary>
        public ZenneRixUserIdentity ZenneRixUserIdentity
        {
            get
            {
                return _identity;
            }
        }

        #region IPrincipal Members

        public IIdentity Identity
        {
            get
            {
                return _identity;
            }
        }

        #endregion
    }
}
