/*
 * Creates a self-signed certificate with a fresh RSA private key and exports both as
 * password-protected PFX bytes. A uniquely named CryptoAPI key container holds the 2048-bit
 * exchange key. Native copies of the provider info and the two validity times are allocated and
 * passed to CertCreateSelfSignCertificate. The resulting context is wrapped in X509Certificate2
 * for the export. The finally block frees what was allocated, releases the provider, and deletes
 * the container, so no key is left behind.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using TalriTia.Windows.Win32Api;

namespace TalriTia.Windows.Security.Cryptography
{
    public static class CertificateHelper
    {
        /// <summary>
        /// Makes an exportable RSA key pair in a temporary key container, self-signs a certificate
        /// for it with the given subject and validity, and returns certificate and private key as
        /// PFX bytes protected by password. The temporary container is deleted afterwards.
        /// </summary>
        public static unsafe byte[] CreateSelfSignCertificatePfx(string x500, DateTime startTime, DateTime endTime, SecureString password)
        {
            // A GUID gives a container name that cannot collide with an existing one, which
            // NewKeySet requires.
            string container = Guid.NewGuid().ToString();
            // These handles start at zero so the finally block can tell which ones were actually
            // allocated.
            IntPtr hProv = IntPtr.Zero;
            IntPtr hKey;
            IntPtr pCert = IntPtr.Zero;
            IntPtr pProvInfo = IntPtr.Zero, pStart = IntPtr.Zero, pEnd = IntPtr.Zero;
            try
            {
                // NewKeySet creates the container and fails if it already exists. The null
                // provider name selects the default PROV_RSA_FULL provider.
                if (!AdvApi32.CryptAcquireContext(ref hProv, container, null, CryptProviderType.PROV_RSA_FULL, (uint)CryptAcquireContextFlags.NewKeySet))
                    throw new CryptographicException(Marshal.GetLastWin32Error());
                // The key length sits in the upper 16 bits of the flags.
                if (!AdvApi32.CryptGenKey(hProv, (uint)KeyType.KeyExchange, (uint)CrytGenKeyFlags.CRYPT_EXPORTABLE | (2048u << 16), out hKey))
                    throw new CryptographicException(Marshal.GetLastWin32Error());
                // Only the key handle is released. The key itself stays in the container and is
                // reached later through hProv.
                AdvApi32.CryptDestroyKey(hKey);

                // The provider info tells the certificate where its private key lives. The key
                // spec must match the slot CryptGenKey filled.
                var provInfo = new CRYPT_KEY_PROV_INFO();
                provInfo.pwszContainerName = container;
                provInfo.dwProvType = CryptProviderType.PROV_RSA_FULL;
                provInfo.dwKeySpec = (int)KeyType.KeyExchange;
                // StructureToPtr copies the container name into unmanaged memory; fDeleteOld is
                // false because the block is new.
                pProvInfo = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(CRYPT_KEY_PROV_INFO)));
                Marshal.StructureToPtr(provInfo, pProvInfo, false);
                pStart = ToSystemTimePtr(startTime);
                pEnd = ToSystemTimePtr(endTime);

                // X500DistinguishedName encodes the subject string into the DER bytes the native
                // call expects.
                byte[] subject = new X500DistinguishedName(x500).RawData;
                // Pinning keeps the array in place while the native call reads it through the blob
                // pointer.
                fixed (byte* pSubject = subject)
                {
                    var blob = new CRYPTOAPI_BLOB();
                    blob.cbData = (uint)subject.Length;
                    blob.pbData = new IntPtr(pSubject);
                    // No signature algorithm given: CryptoAPI signs with SHA1RSA.
                    pCert = Crypt32.CertCreateSelfSignCertificate(hProv, new IntPtr(&blob), 0, pProvInfo, IntPtr.Zero, pStart, pEnd, IntPtr.Zero);
                }
                // A zero context means failure; the error code is read before any other native
                // call can overwrite it.
                if (pCert == IntPtr.Zero)
                    throw new CryptographicException(Marshal.GetLastWin32Error());

                // The context carries the key provider info, so the export takes the private key.
                using (var cert = new X509Certificate2(pCert))
                    return cert.Export(X509ContentType.Pfx, password);
            }
            finally
            {
                // This runs after the export has already completed inside the using block, whether
                // the export succeeded or threw.
                if (pCert != IntPtr.Zero)
                    Crypt32.CertFreeCertificateContext(pCert);
                if (pProvInfo != IntPtr.Zero)
                {
                    // DestroyStructure frees the unmanaged container-name string that
                    // StructureToPtr allocated, before the block itself is freed.
                    Marshal.DestroyStructure(pProvInfo, typeof(CRYPT_KEY_PROV_INFO));
                    Marshal.FreeHGlobal(pProvInfo);
                }
                // Marshal.FreeHGlobal does nothing for IntPtr.Zero, so these time pointers need no
                // null check.
                Marshal.FreeHGlobal(pStart);
                Marshal.FreeHGlobal(pEnd);
                // hProv is nonzero only if the container was created, so the deletion runs only in
                // that case.
                if (hProv != IntPtr.Zero)
                {
                    AdvApi32.CryptReleaseContext(hProv, 0);
                    IntPtr hDelete = IntPtr.Zero;
                    // Acquiring with DeleteKeySet removes the container and its key; the returned
                    // handle is not used, and failures are ignored.
                    AdvApi32.CryptAcquireContext(ref hDelete, container, null, CryptProviderType.PROV_RSA_FULL, (uint)CryptAcquireContextFlags.DeleteKeySet);
                }
            }
        }

        /// <summary>
        /// Returns unmanaged memory that the caller must free with FreeHGlobal. The time is
        /// converted to UTC, because the certificate validity times are given in UTC.
        /// </summary>
        private static IntPtr ToSystemTimePtr(DateTime time)
        {
            DateTime utc = time.ToUniversalTime();
            var st = new SYSTEMTIME();
            st.wYear = (ushort)utc.Year;
            st.wMonth = (ushort)utc.Month;
            // DayOfWeek numbers Sunday as 0, the same numbering SYSTEMTIME uses.
            st.wDayOfWeek = (ushort)utc.DayOfWeek;
            st.wDay = (ushort)utc.Day;
            st.wHour = (ushort)utc.Hour;
            st.wMinute = (ushort)utc.Minute;
            st.wSecond = (ushort)utc.Second;
            st.wMilliseconds = (ushort)utc.Millisecond;
            IntPtr p = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(SYSTEMTIME)));
            Marshal.StructureToPtr(st, p, false);
            return p;
        }
    }
}
