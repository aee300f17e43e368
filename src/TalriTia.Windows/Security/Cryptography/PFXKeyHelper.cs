/*
 * Creates a self-signed certificate backed by a newly generated CryptoAPI key and exports it as
 * PFX bytes. CreatePFXKeyFile names the key container after the current Windows account and hands
 * it to CreateCertificate. That method finds the machine default RSA full provider, opens or
 * creates the container, generates an exportable key, marshals provider info, signature algorithm,
 * one extension and an end time into unmanaged memory for CertCreateSelfSignCertificate, then
 * frees that memory and exports the result. The CryptAcquireContext helpers demand key container
 * permission before calling the native API and retry once when the key set is reported missing.
 */
using TalriTia.Windows.Win32Api;
using Microsoft.Win32.SafeHandles;
using System;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Permissions;
using System.Security.Principal;
using System.Text;

namespace TalriTia.Windows.Security.Cryptography
{
    public class PFXKeyHelper
    {
        /// <summary>
        /// The returned context is wrapped in a handle whose release calls
        /// CertFreeCertificateContext.
        /// </summary>
        [DllImport("crypt32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        protected internal static extern SafeCertContextHandle CertCreateSelfSignCertificate(
          [In] SafeCryptProvHandle hProv,
          [In] IntPtr pSubjectIssuerBlob,
          [In] uint dwFlags,
          [In] IntPtr pKeyProvInfo,
          [In] IntPtr pSignatureAlgorithm,
          [In] IntPtr pStartTime,
          [In] IntPtr pEndTime,
          [In] IntPtr pExtensions);

        /// <summary>
        /// Both overloads bind the ANSI entry point, so container and provider names are marshaled
        /// as LPStr; they differ only in whether flags are typed as CspProviderFlags or as a raw
        /// uint.
        /// </summary>
        [DllImport("advapi32.dll", EntryPoint = "CryptAcquireContextA", SetLastError = true, CharSet = CharSet.Auto)]
        protected static extern bool CryptAcquireContextPI(
            [In, Out] ref SafeCryptProvHandle hCryptProv,
            [In, MarshalAs(UnmanagedType.LPStr)] string pszContainer,
            [In, MarshalAs(UnmanagedType.LPStr)] string pszProvider,
            [In] uint dwProvType,
            [In] CspProviderFlags dwFlags);

        [DllImport("advapi32.dll", EntryPoint = "CryptAcquireContextA", SetLastError = true, CharSet = CharSet.Auto)]
        protected static extern bool CryptAcquireContextPI(
            [In, Out] ref SafeCryptProvHandle hCryptProv,
            [In, MarshalAs(UnmanagedType.LPStr)] string pszContainer,
            [In, MarshalAs(UnmanagedType.LPStr)] string pszProvider,
            [In] uint dwProvType,
            [In] uint dwFlags);

        [DllImport("advapi32.dll", SetLastError = true, CharSet = CharSet.Auto)]
        static extern Boolean CryptGenKey(
          [In] SafeCryptProvHandle hCryptProv,
          [In] uint Algid,
          [In] uint dwFlags,
          [In, Out] ref SafeCryptProvHandle hKey);

        [DllImport("advapi32.dll", SetLastError = true, CharSet = CharSet.Auto)]
        static extern Boolean CryptDestroyKey([In] SafeCryptProvHandle hKey); 


        /// <summary>
        /// The container name comes from WindowsIdentity.GetCurrent().Name, so each account gets
        /// its own container, and the same name becomes the certificate subject.
        /// </summary>
        public static void CreatePFXKeyFile(string filepath)
        {
            var param = new CspParameters()
            {
                KeyNumber = (int)KeyType.Signature,
                KeyContainerName = WindowsIdentity.GetCurrent().Name,

            };

            var data = CreateCertificate(param);
        }

        /// <summary>
        /// Expects KeyContainerName to be set, and writes the default provider name back into
        /// parameters when that lookup succeeds. Returns the PFX bytes, or throws
        /// CryptographicException with the last Win32 error when acquiring the context, generating
        /// the key or creating the certificate fails.
        /// </summary>
        static unsafe byte[] CreateCertificate(CspParameters parameters)
        {
            IntPtr hProv = IntPtr.Zero;
            IntPtr hKey = IntPtr.Zero;

            // providerFlags gains UseUserProtectedKey only when parameters.Flags contains
            // UseMachineKeyStore; it is used by the fallback acquisition and by the final
            // reacquire.
            var providerFlags = CspProviderFlags.NoFlags;
            if ((parameters.Flags & CspProviderFlags.UseMachineKeyStore) != 0)
            {
                providerFlags |= CspProviderFlags.UseUserProtectedKey;
            }

            uint pcbData = 0;

            // Called first with a null buffer, so the API only reports the required size in
            // pcbData; the second call fills a buffer sized from it.
            var ret = TalriTia.Windows.Win32Api.AdvApi32.CryptGetDefaultProvider(
                TalriTia.Windows.Win32Api.CryptProviderType.PROV_RSA_FULL,
                IntPtr.Zero,
                TalriTia.Windows.Win32Api.CRYPT.CRYPT_MACHINE_DEFAULT,
                null,
                ref pcbData);

            if (ret)
            {
                var szProviderName = new StringBuilder();
                // One extra character beyond the reported size is reserved for the terminating
                // null.
                szProviderName.Capacity = (int)pcbData + 1;
                ret = TalriTia.Windows.Win32Api.AdvApi32.CryptGetDefaultProvider(
                    TalriTia.Windows.Win32Api.CryptProviderType.PROV_RSA_FULL,
                    IntPtr.Zero,
                    TalriTia.Windows.Win32Api.CRYPT.CRYPT_MACHINE_DEFAULT,
                    szProviderName,
                    ref pcbData);
                // From here on, the acquisitions and the key provider info all name this provider.
                parameters.ProviderName = szProviderName.ToString();
                if (ret)
                {
                    // NewKeySet asks for a new container; if that fails, e.g. because the
                    // container already exists, ret is false and control goes to the fallback
                    // below.
                    ret = TalriTia.Windows.Win32Api.AdvApi32.CryptAcquireContext(ref hProv,
                        parameters.KeyContainerName,
                        null,
                        TalriTia.Windows.Win32Api.CryptProviderType.PROV_RSA_FULL,
                        (uint)TalriTia.Windows.Win32Api.CryptAcquireContextFlags.NewKeySet // CRYPT_NEWKEYSET
                        );

                }
            }

            // Reached when any of the three calls above failed. The helper opens the container
            // and, if the key set is missing, retries with NewKeySet to create it.
            if (!ret)
            {
                ret = CryptAcquireContext(ref hProv, 
                    parameters.KeyContainerName, parameters.ProviderName,
                    (TalriTia.Windows.Win32Api.CryptProviderType)parameters.ProviderType,
                    providerFlags);

                if (!ret)
                {
                    throw new CryptographicException(Marshal.GetLastWin32Error());
                }


            }


            // CRYPT_EXPORTABLE allows the private key to be exported later, which the PFX export
            // at the end relies on; KeyNumber is passed as the algorithm id.
            hKey = IntPtr.Zero;
            if (!Win32Api.AdvApi32.CryptGenKey(hProv, (uint)parameters.KeyNumber,
                (uint)Win32Api.CrytGenKeyFlags.CRYPT_EXPORTABLE, out hKey))
            {
                throw new CryptographicException(Marshal.GetLastWin32Error());
            }
            // Only the key handle is released; the key itself stays in the container, where the
            // certificate reaches it through the provider info below.
            Win32Api.AdvApi32.CryptDestroyKey(hKey);

            // Links the certificate to its private key, so provider, container and key spec must
            // match the ones used to generate the key above.
            var pKeyProvInfo = new CRYPT_KEY_PROV_INFO();
            pKeyProvInfo.pwszProvName = parameters.ProviderName;
            pKeyProvInfo.pwszContainerName = parameters.KeyContainerName;
            pKeyProvInfo.dwProvType = (CryptProviderType)parameters.ProviderType;
            pKeyProvInfo.dwKeySpec =  parameters.KeyNumber;
            // The machine keyset flag is set only when the caller asked for UseMachineKeyStore,
            // matching where the key was stored.
            pKeyProvInfo.dwFlags = ((parameters.Flags & CspProviderFlags.UseMachineKeyStore) == CspProviderFlags.UseMachineKeyStore)
                ? CRYPT_KEY_PROV_INFO.CRYPT_MACHINE_KEYSET
                : 0;

            // GPTR gives fixed, zero-filled memory, so any structure fields left unset arrive as
            // zero.
            SafeLocalAllocHandle ppvProvInfo = new SafeLocalAllocHandle(
                Kernel32.LocalAlloc(
                    Win32Api.Kernel32.GPTR, // 64 
                    (uint)Marshal.SizeOf(typeof(CRYPT_KEY_PROV_INFO))));
            // fDeleteOld is false because the block is new and holds no earlier structure to free.
            Marshal.StructureToPtr(pKeyProvInfo, ppvProvInfo.DangerousGetHandle(), false);

            var pSign = new CRYPT_ALGORITHM_IDENTIFIER();
            pSign.pszObjId = "1.3.14.3.2.29"; // szOID_OIWSEC_sha1RSASign

            SafeLocalAllocHandle ppvSigAlgInfo = new SafeLocalAllocHandle(
                Kernel32.LocalAlloc(
                    Win32Api.Kernel32.GPTR, // 64 
                    (uint)Marshal.SizeOf(typeof(CRYPT_ALGORITHM_IDENTIFIER))));
            Marshal.StructureToPtr(pSign, ppvSigAlgInfo.DangerousGetHandle(), false);

            // The certificate gets a single, non-critical enhanced key usage extension that holds
            // just this one OID.
            var extensions = new Oid("1.3.6.1.5.5.7.3.3");

            var ekuExt = new X509EnhancedKeyUsageExtension(
                new OidCollection { extensions }, false);


            // The extension's DER bytes are copied into HGlobal memory because CERT_EXTENSION must
            // point at unmanaged data that outlives the managed array.
            var ext = new CERT_EXTENSION();
            ext.fCritical = ekuExt.Critical;
            ext.pszObjId = CertificateExtensions.szOID_ENHANCED_KEY_USAGE;
            ext.Value.cbData = (uint)ekuExt.RawData.Length;
            ext.Value.pbData = Marshal.AllocHGlobal(ekuExt.RawData.Length);
            Marshal.Copy(ekuExt.RawData, 0, ext.Value.pbData, ekuExt.RawData.Length);

            // cExtensions is 1 and rgExtension points at the single marshaled CERT_EXTENSION;
            // pexts is the header block handed to the API.
            var exts = new CERT_EXTENSIONS();
            exts.cExtensions = 1;
            var pext = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(CERT_EXTENSION)));
            Marshal.StructureToPtr(ext, pext, false);
            exts.rgExtension = pext;

            var pexts = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(CERT_EXTENSIONS)));
            Marshal.StructureToPtr(exts, pexts, false);

            // Only year, month and day are set and the rest stay zero, so the validity ends at the
            // start of that day; the start time is passed as null and left to the API.
            SYSTEMTIME sys = new SYSTEMTIME();
            sys.wYear = 2039;
            sys.wMonth = 1;
            sys.wDay = 2;

            var pst = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(SYSTEMTIME)));
            Marshal.StructureToPtr(sys, pst, false);

            var cert = default(IntPtr);
            // X500DistinguishedName DER-encodes "cn=" plus the container name; the fixed block
            // pins those bytes so the blob's pointer stays valid during the native call.
            var subject = new X500DistinguishedName("cn=" + parameters.KeyContainerName);
            fixed (byte* pSubject = subject.RawData)
            {
                CRYPTOAPI_BLOB bl = new CRYPTOAPI_BLOB();
                bl.cbData = (uint)subject.RawData.Length;
                bl.pbData = new IntPtr(pSubject);

                // bl lives on the stack inside the fixed block, so &bl and the pinned subject
                // bytes are valid for the whole call.
                cert = Win32Api.Crypt32.CertCreateSelfSignCertificate(
                    hProv,
                    new IntPtr(&bl),
                    0,
                    ppvProvInfo.DangerousGetHandle(),
                    ppvSigAlgInfo.DangerousGetHandle(),
                    IntPtr.Zero,
                    pst,
                    pexts);
            }


            // All unmanaged buffers are freed before the result is checked, so they are released
            // whether or not the certificate was created.
            Marshal.FreeHGlobal(pst);
            Marshal.FreeHGlobal(pexts);
            Marshal.FreeHGlobal(pext);
            Marshal.FreeHGlobal(ext.Value.pbData);

            // DestroyStructure frees the strings that StructureToPtr allocated inside each
            // structure; it must run before Dispose releases the block that holds their pointers.
            Marshal.DestroyStructure(ppvProvInfo.DangerousGetHandle(), typeof(CRYPT_KEY_PROV_INFO));
            ppvProvInfo.Dispose();
            Marshal.DestroyStructure(ppvSigAlgInfo.DangerousGetHandle(), typeof(CRYPT_ALGORITHM_IDENTIFIER));
            ppvSigAlgInfo.Dispose();
            if (cert == IntPtr.Zero)
            {
                throw new CryptographicException(Marshal.GetLastWin32Error());
            }


            var x509Cert = new X509Certificate2(cert);
            // The collection holds only the new certificate, and Export is called without a
            // password.
            var certData = new X509Certificate2Collection(new[] { x509Cert }).Export(X509ContentType.Pfx);

            // Before returning, the context is acquired again with UseArchivableKey added to
            // providerFlags; if that fails, the PFX bytes are discarded and an exception is
            // thrown.
            if (!CryptAcquireContext(ref hProv,
                parameters.KeyContainerName,
                parameters.ProviderName,
                (TalriTia.Windows.Win32Api.CryptProviderType)parameters.ProviderType,
                providerFlags | CspProviderFlags.UseArchivableKey
                ))
            {
                throw new CryptographicException(Marshal.GetLastWin32Error());
            }
            return certData;
        }



        /// <summary>
        /// Builds CspParameters that mirror the request, with KeyNumber -1 and only
        /// UseUserProtectedKey carried over, and demands Open permission on that container; if the
        /// demand is denied it throws SecurityException before any native call.
        /// </summary>
        internal static bool CryptAcquireContext(
            [In, Out] ref SafeCryptProvHandle hCryptProv,
            [In, MarshalAs(UnmanagedType.LPStr)] string pwszContainer,
            [In, MarshalAs(UnmanagedType.LPStr)] string pwszProvider,
            [In] uint dwProvType,
            [In] CspProviderFlags dwFlags)
        {
            CspParameters param = new CspParameters();
            param.ProviderName = pwszProvider;
            param.KeyContainerName = pwszContainer;
            param.ProviderType = (int)dwProvType;
            param.KeyNumber = -1;
            param.Flags = ((dwFlags & CspProviderFlags.UseUserProtectedKey) == CspProviderFlags.UseUserProtectedKey) ? CspProviderFlags.UseUserProtectedKey : CspProviderFlags.NoFlags;
            KeyContainerPermission kp = new KeyContainerPermission(KeyContainerPermissionFlags.NoFlags);
            KeyContainerPermissionAccessEntry entry = new KeyContainerPermissionAccessEntry(param, KeyContainerPermissionFlags.Open);
            kp.AccessEntries.Add(entry);
            kp.Demand();
            bool ret = CryptAcquireContextPI(ref hCryptProv, pwszContainer, pwszProvider, dwProvType, dwFlags);

            // The error is read right after the native call, which works because the import sets
            // SetLastError; only NTE_BAD_KEYSET triggers the single retry with UseExistingKey
            // added.
            if (!ret && Marshal.GetLastWin32Error() == (int)ErrorMessages.NTE_BAD_KEYSET)
            {
                ret = CryptAcquireContextPI(ref hCryptProv, pwszContainer, pwszProvider, dwProvType, dwFlags | CspProviderFlags.UseExistingKey);
            }

            return ret;

        }


        /// <summary>
        /// Used by CreateCertificate. It makes the same permission demand as the overload above but
        /// calls the Win32Api import with flags as a uint.
        /// </summary>
        internal static bool CryptAcquireContext(ref IntPtr hCryptProv, 
            [In, MarshalAs(UnmanagedType.LPStr)] string pwszContainer, 
            [In, MarshalAs(UnmanagedType.LPStr)] string pwszProvider,
            [In] CryptProviderType dwProvType,
            [In] CspProviderFlags dwFlags)
        {

            CspParameters param = new CspParameters();
            param.ProviderName = pwszProvider;
            param.KeyContainerName = pwszContainer;
            param.ProviderType = (int)dwProvType;
            param.KeyNumber = -1;
            param.Flags = ((dwFlags & CspProviderFlags.UseUserProtectedKey) == CspProviderFlags.UseUserProtectedKey) ? CspProviderFlags.UseUserProtectedKey : CspProviderFlags.NoFlags;
            KeyContainerPermission kp = new KeyContainerPermission(KeyContainerPermissionFlags.NoFlags);
            KeyContainerPermissionAccessEntry entry = new KeyContainerPermissionAccessEntry(param, KeyContainerPermissionFlags.Open);
            kp.AccessEntries.Add(entry);
            kp.Demand();
            bool ret = Win32Api.AdvApi32.CryptAcquireContext(ref hCryptProv, pwszContainer, pwszProvider, dwProvType, (uint)dwFlags);
            // When the first call reports NTE_BAD_KEYSET because the container does not exist, the
            // retry adds NewKeySet to create it; any other error is returned as false.
            if (!ret && Marshal.GetLastWin32Error() == (int)ErrorMessages.NTE_BAD_KEYSET)
            {
                ret = Win32Api.AdvApi32.CryptAcquireContext(ref hCryptProv, pwszContainer, pwszProvider, dwProvType, (uint)dwFlags |(uint)Win32Api.CryptAcquireContextFlags.NewKeySet);
            }
            return ret;
        }


    }
}
