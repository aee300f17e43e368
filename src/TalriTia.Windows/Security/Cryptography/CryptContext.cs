using System.Runtime.InteropServices;
using System.Security.Cryptography;
using TalriTia.Windows.Win32Api;

namespace TalriTia.Windows.Security.Cryptography
{
    /// <summary>
    /// The CSP context that owns CryptKey handles.
    /// </summary>
    public class CryptContext
    {
        public void DestroyKey(CryptKey key)
        {
            if (!AdvApi32.CryptDestroyKey(key.Handle))
                throw new CryptographicException(Marshal.GetLastWin32Error());
        }
    }
}
