/*
 * Owns a certificate context handle and frees it with CertFreeCertificateContext when released.
 * Zero and minus one count as invalid and are never freed, so InvalidHandle, which wraps zero,
 * needs no cleanup.
 */
using Microsoft.Win32.SafeHandles;
using System;
using System.Runtime.ConstrainedExecution;
using System.Security;

namespace TalriTia.Windows.Security.Cryptography
{
    public sealed class SafeCertContextHandle : SafeHandleZeroOrMinusOneIsInvalid
    {
        /// <summary>
        /// Parameterless constructor used when interop marshaling creates the handle for a native
        /// return value.
        /// </summary>
        SafeCertContextHandle()
          : base(true)
        { }

        public SafeCertContextHandle(IntPtr handle)
          : base(true)
        {
            this.SetHandle(handle);
        }

        protected override bool ReleaseHandle()
        {
            return TalriTia.Windows.Win32Api.Crypt32.CertFreeCertificateContext(this.handle);
        }

        public static SafeCertContextHandle InvalidHandle
        {
            get { return new SafeCertContextHandle(IntPtr.Zero); }
        }
    }
}
