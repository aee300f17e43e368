/*
 * Reports whether the current Windows user holds the built-in Administrator role and whether the
 * operating system is a Windows NT release of major version 6 or later.
 */
using System;
using System.Security.Principal;

namespace TalriTia.Core.Security.Principal
{
    public static class WindowsIdentityHelper
    {
        /// <summary>
        /// Is current user in administrator?
        /// </summary>
        public static bool IsAdministrator
        {
            get
            {
                WindowsPrincipal principal = new WindowsPrincipal( WindowsIdentity.GetCurrent() );
                return principal.IsInRole( WindowsBuiltInRole.Administrator );
            }
        }

        /// <summary>
        /// Is current OS support UAC?
        /// </summary>
        public static bool IsUacSupported
        {
            get
            {
                // Both conditions must hold; a non-NT platform returns false whatever its version
                // number.
                return ( Environment.OSVersion.Platform == PlatformID.Win32NT
                    && Environment.OSVersion.Version.Major >= 6 );
            }
        }
    }
}
