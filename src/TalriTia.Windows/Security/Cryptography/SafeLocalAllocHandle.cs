/*
 * Owns a block allocated with LocalAlloc, such as the structures PFXKeyHelper builds for
 * CertCreateSelfSignCertificate, and frees it with LocalFree when the handle is disposed or
 * finalized.
 */
using TalriTia.Windows.Win32Api;
using Microsoft.Win32.SafeHandles;
using System;
using System.Runtime.ConstrainedExecution;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Cryptography;

namespace TalriTia.Windows.Security.Cryptography
{
    internal sealed class SafeLocalAllocHandle : SafeHandleZeroOrMinusOneIsInvalid
    {
        [DllImport("kernel32.dll", SetLastError = true)]
        [SuppressUnmanagedCodeSecurity, ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
        static extern int LocalFree(IntPtr handle);

        /// <summary>
        /// Parameterless constructor used when interop marshaling creates the handle for a native
        /// return value.
        /// </summary>
        SafeLocalAllocHandle()
          : base(true)
        { }

        internal SafeLocalAllocHandle(IntPtr handle)
          : base(true)
        {
            this.SetHandle(handle);
        }

        protected override bool ReleaseHandle()
        {
            // LocalFree returns null on success and the original handle on failure, so comparing
            // to IntPtr.Zero gives the bool that ReleaseHandle must report.
            return (TalriTia.Windows.Win32Api.Kernel32.LocalFree(this.handle) == IntPtr.Zero);
        }

        /// <summary>
        /// Wraps zero, which counts as invalid, so disposing it never calls LocalFree.
        /// </summary>
        internal static SafeLocalAllocHandle InvalidHandle
        {
            get { return new SafeLocalAllocHandle(IntPtr.Zero); }
        }
    }

}
