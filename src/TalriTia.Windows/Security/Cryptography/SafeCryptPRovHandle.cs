/*
 * Owns a CryptoAPI provider context and releases it through CryptReleaseContext with
 * CryptAcquireContextFlags.None as flags. Unlike the sealed handle types here it can be
 * subclassed, and a zero or minus-one handle is never released.
 */
using TalriTia.Windows.Win32Api;
using Microsoft.Win32.SafeHandles;
using System;
using System.Security;

namespace TalriTia.Windows.Security.Cryptography
{
    public class SafeCryptProvHandle : SafeHandleZeroOrMinusOneIsInvalid
    {
        /// <summary>
        /// Parameterless constructor used when interop marshaling fills the handle from a native
        /// ref or return value.
        /// </summary>
        SafeCryptProvHandle() : base(true) { }

        public SafeCryptProvHandle(IntPtr handle) : base(true) { this.SetHandle(handle); }

        protected override bool ReleaseHandle()
        {
            return TalriTia.Windows.Win32Api.AdvApi32.CryptReleaseContext(this.handle, (uint)CryptAcquireContextFlags.None);
        }

        internal static SafeCryptProvHandle InvalidHandle
        {
            get { return new SafeCryptProvHandle(IntPtr.Zero); }
        }
    }
}
