using System;
using System.Security.Principal;

namespace TalriTia.Core.Security
{
    /// <summary>
    /// Static checks of the roles held by the current Windows identity.
    /// </summary>
    public static class SecurityHelper
    {
        /// <summary>
        /// Checks whether a current user is in a specified role
        /// </summary>
        /// <param name="role">Windows role to check</param>
        /// <returns>True if user is in a specified role, false otherwise</returns>
        public static bool IsCurrentUserInRole(WindowsBuiltInRole role)
        {
            WindowsPrincipal principal = new WindowsPrincipal(WindowsIdentity.GetCurrent());
            return principal.IsInRole(role);
        }

        /// <summary>
        /// Checks for administrator role
        /// </summary>
        /// <returns>True if current user is an administrator, false otherwise</returns>
        public static bool IsUserAdministrator()
        {
            try
            {
                return (IsCurrentUserInRole(WindowsBuiltInRole.Administrator));
            }
            catch (UnauthorizedAccessException)
            {
                // If reading the identity is denied, the user counts as not an administrator. Any
                // other exception still reaches the caller.
                return false;
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
}
