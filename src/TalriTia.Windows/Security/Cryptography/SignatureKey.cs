/*
 * A CryptKey tied to a context and a native handle whose KeyType is always Signature.
 */
using System;

namespace TalriTia.Windows.Security.Cryptography
{
    public class SignatureKey : CryptKey
    {
        internal SignatureKey(CryptContext ctx, IntPtr handle) : base(ctx, handle) { }

        public override KeyType KeyType { get { return KeyType.Signature; } }
    }
}
