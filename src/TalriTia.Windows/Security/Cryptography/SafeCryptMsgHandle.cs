/*
 * Owns a cryptographic message handle and closes it with CryptMsgClose when released. The import
 * states that it will not corrupt state, as release code needs, and skips the per-call unmanaged
 * code security check. Zero or minus one is never closed, so InvalidHandle is inert.
 */
using Microsoft.Win32.SafeHandles;
using System;
using System.Runtime.ConstrainedExecution;
using System.Runtime.InteropServices;
using System.Security;

namespace TalriTia.Windows.Security.Cryptography
{
    public sealed class SafeCryptMsgHandle : SafeHandleZeroOrMinusOneIsInvalid
    {
        [DllImport("crypt32.dll", SetLastError = true)]
        [SuppressUnmanagedCodeSecurity]
        [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
        static extern Boolean CryptMsgClose(IntPtr handle);

        /// <summary>
        /// Parameterless constructor used when interop marshaling creates the handle for a native
        /// return value.
        /// </summary>
        SafeCryptMsgHandle()
          : base(true)
        { }

        public SafeCryptMsgHandle(IntPtr handle)
          : base(true)
        {
            this.SetHandle(handle);
        }

        protected override bool ReleaseHandle()
        {
            return CryptMsgClose(this.handle);
        }

        public static SafeCryptMsgHandle InvalidHandle
        {
            get { return new SafeCryptMsgHandle(IntPtr.Zero); }
        }
    }
}
