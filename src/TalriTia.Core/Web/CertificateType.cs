using System;
using System.Runtime.InteropServices;

namespace TalriTia.Core.Web
{
    /// <summary>
    /// Position of a certificate in the server's chain.
    /// </summary>
    public enum CertificateType
    {
        Root,
        Intermediate,
        Leaf
    }

    /// <summary>
    /// crypt32 CERT_CONTEXT: the encoded certificate and the store that holds it.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public struct CERT_CONTEXT
    {
        public uint dwCertEncodingType;
        public IntPtr pbCertEncoded;
        public uint cbCertEncoded;
        public IntPtr pCertInfo;
        public IntPtr hCertStore;
    }
}
