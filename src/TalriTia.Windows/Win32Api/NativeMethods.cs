/*
 * P/Invoke declarations for CryptoAPI key containers, certificate creation, local memory, and
 * window and keyboard functions. The file also defines the flag enums and sequential-layout
 * structs that mirror the native types those calls take. Field order and marshaling attributes in
 * the structs must match the native layouts.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace TalriTia.Windows.Win32Api
{
  // ---------------------------------------------------------------------------
  // - CryptoAPI provider and key functions (advapi32.dll)
  // ---------------------------------------------------------------------------
  public static class AdvApi32
  {
    /// <summary>
    /// pcbProvName counts bytes, not characters: on input it is the buffer size, on output the size
    /// written or needed.
    /// </summary>
    [DllImport("advapi32.dll", EntryPoint = "CryptGetDefaultProviderW", CharSet = CharSet.Unicode, SetLastError = true)]
    public static extern bool CryptGetDefaultProvider(CryptProviderType dwProvType, IntPtr pdwReserved, CRYPT dwFlags, StringBuilder pszProvName, ref uint pcbProvName);

    /// <summary>
    /// The W entry point marshals strings as UTF-16. A null container or provider selects the
    /// default one.
    /// </summary>
    [DllImport("advapi32.dll", EntryPoint = "CryptAcquireContextW", CharSet = CharSet.Unicode, SetLastError = true)]
    public static extern bool CryptAcquireContext(ref IntPtr phProv, string pszContainer, string pszProvider, CryptProviderType dwProvType, uint dwFlags);

    /// <summary>
    /// Algid takes a key slot value such as AT_KEYEXCHANGE (1). The upper 16 bits of dwFlags carry
    /// the key length.
    /// </summary>
    [DllImport("advapi32.dll", SetLastError = true)]
    public static extern bool CryptGenKey(IntPtr hProv, uint Algid, uint dwFlags, out IntPtr phKey);

    [DllImport("advapi32.dll", SetLastError = true)]
    public static extern bool CryptDestroyKey(IntPtr hKey);

    /// <summary>
    /// dwFlags is reserved and passed as zero.
    /// </summary>
    [DllImport("advapi32.dll", SetLastError = true)]
    public static extern bool CryptReleaseContext(IntPtr hProv, uint dwFlags);
  }

  // ---------------------------------------------------------------------------
  // - Certificate functions (crypt32.dll)
  // ---------------------------------------------------------------------------
  public static class Crypt32
  {
    /// <summary>
    /// Returns a PCCERT_CONTEXT, or zero on failure (see GetLastWin32Error).
    /// </summary>
    [DllImport("crypt32.dll", SetLastError = true)]
    public static extern IntPtr CertCreateSelfSignCertificate(IntPtr hCryptProvOrNCryptKey, IntPtr pSubjectIssuerBlob, uint dwFlags, IntPtr pKeyProvInfo, IntPtr pSignatureAlgorithm, IntPtr pStartTime, IntPtr pEndTime, IntPtr pExtensions);

    /// <summary>
    /// Each context returned by CertCreateSelfSignCertificate must be freed exactly once.
    /// </summary>
    [DllImport("crypt32.dll", SetLastError = true)]
    public static extern bool CertFreeCertificateContext(IntPtr pCertContext);
  }

  // ---------------------------------------------------------------------------
  public static class Kernel32
  {
    /// <summary>
    /// LMEM_FIXED | LMEM_ZEROINIT: fixed, zero-filled memory.
    /// </summary>
    public const uint GPTR = 0x0040;

    /// <summary>
    /// Returns zero on failure; the memory is released with LocalFree.
    /// </summary>
    [DllImport("kernel32.dll", SetLastError = true)]
    public static extern IntPtr LocalAlloc(uint uFlags, uint uBytes);

    /// <summary>
    /// The result is inverted: zero on success, and the handle back on failure.
    /// </summary>
    [DllImport("kernel32.dll", SetLastError = true)]
    public static extern IntPtr LocalFree(IntPtr hMem);
  }

  // ---------------------------------------------------------------------------
  public static class User32
  {
    /// <summary>
    /// GWL_STYLE is the index that reads the window's style bits.
    /// </summary>
    public enum GetWindowLongFlags : int
    {
      GWL_STYLE = -16,
    }

    public enum ShowWindowFlags : int
    {
      SW_RESTORE = 9,
    }

    /// <summary>
    /// A null argument matches any class or title; the result is zero if no window matches.
    /// </summary>
    [DllImport("user32.dll", CharSet = CharSet.Unicode, SetLastError = true)]
    public static extern IntPtr FindWindow(string lpClassName, string lpWindowName);

    /// <summary>
    /// These two entry points are private and reached only through GetWindowLongPtr.
    /// </summary>
    [DllImport("user32.dll", EntryPoint = "GetWindowLong", SetLastError = true)]
    static extern int GetWindowLong32(IntPtr hWnd, GetWindowLongFlags nIndex);

    [DllImport("user32.dll", EntryPoint = "GetWindowLongPtr", SetLastError = true)]
    static extern IntPtr GetWindowLongPtr64(IntPtr hWnd, GetWindowLongFlags nIndex);

    /// <summary>
    /// 32-bit user32 has no GetWindowLongPtr export (it is a macro for GetWindowLong there).
    /// </summary>
    public static IntPtr GetWindowLongPtr(IntPtr hWnd, GetWindowLongFlags nIndex)
    {
      // IntPtr.Size is 8 in a 64-bit process; in a 32-bit process the int result is wrapped in a
      // pointer-sized value.
      return IntPtr.Size == 8 ? GetWindowLongPtr64(hWnd, nIndex) : new IntPtr(GetWindowLong32(hWnd, nIndex));
    }

    /// <summary>
    /// The return value is the window's previous visibility, not a success flag.
    /// </summary>
    [DllImport("user32.dll")]
    public static extern bool ShowWindow(IntPtr hWnd, ShowWindowFlags nCmdShow);

    [DllImport("user32.dll")]
    public static extern bool SetForegroundWindow(IntPtr hWnd);

    /// <summary>
    /// A negative result, with the high bit set, means the key is down; the low bit reports the
    /// toggle state.
    /// </summary>
    [DllImport("user32.dll", EntryPoint = "GetKeyState")]
    private static extern short GetKeyStateNative(int nVirtKey);

    // Off Windows (Mono) there is no user32: every key reads as up.
    public static short GetKeyState(int nVirtKey)
    {
      return Environment.OSVersion.Platform == PlatformID.Win32NT ? GetKeyStateNative(nVirtKey) : (short)0;
    }

    [DllImport("user32.dll")]
    internal static extern int GetSystemMetrics(int nIndex);

    /// <summary>
    /// keybd_event returns nothing, so a failure cannot be detected.
    /// </summary>
    [DllImport("user32.dll")]
    internal static extern void keybd_event(byte bVk, byte bScan, uint dwFlags, UIntPtr dwExtraInfo);
  }

  // ---------------------------------------------------------------------------
  public enum CryptProviderType : uint
  {
    PROV_RSA_FULL = 1,
  }

  [Flags]
  public enum CryptAcquireContextFlags : uint
  {
    None = 0,
    NewKeySet = 0x00000008,     // CRYPT_NEWKEYSET
    DeleteKeySet = 0x00000010,  // CRYPT_DELETEKEYSET
  }

  /// <summary>
  /// Flags of CryptGetDefaultProvider.
  /// </summary>
  public enum CRYPT : uint
  {
    /// <summary>
    /// Queries the machine's default provider rather than the current user's.
    /// </summary>
    CRYPT_MACHINE_DEFAULT = 0x00000001,
  }

  [Flags]
  public enum CrytGenKeyFlags : uint
  {
    /// <summary>
    /// Lets the private key leave the container later, which the PFX export depends on.
    /// </summary>
    CRYPT_EXPORTABLE = 0x00000001,
  }

  public enum ErrorMessages : int
  {
    /// <summary>
    /// 0x80090016: the key container does not exist.
    /// </summary>
    NTE_BAD_KEYSET = unchecked((int)0x80090016),
  }

  public static class CertificateExtensions
  {
    /// <summary>
    /// The extension OID as an ANSI string, the form CERT_EXTENSION.pszObjId marshals.
    /// </summary>
    public const string szOID_ENHANCED_KEY_USAGE = "2.5.29.37";
  }

  [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
  public struct CRYPT_KEY_PROV_INFO
  {
    /// <summary>
    /// A value for dwFlags that places the key container in the machine store instead of the
    /// user's.
    /// </summary>
    public const uint CRYPT_MACHINE_KEYSET = 0x00000020;

    /// <summary>
    /// Both strings are marshaled as UTF-16 pointers, matching the native PWSTR fields.
    /// </summary>
    [MarshalAs(UnmanagedType.LPWStr)] public string pwszContainerName;
    [MarshalAs(UnmanagedType.LPWStr)] public string pwszProvName;
    public CryptProviderType dwProvType;
    /// <summary>
    /// A value of 0 means the container is in the current user's store.
    /// </summary>
    public uint dwFlags;
    /// <summary>
    /// The count and array of extra provider parameters; 0 and zero mean none.
    /// </summary>
    public uint cProvParam;
    public IntPtr rgProvParam;
    /// <summary>
    /// The key slot, such as AT_KEYEXCHANGE (1), that holds the private key.
    /// </summary>
    public int dwKeySpec;
  }

  /// <summary>
  /// cbData is the byte count. The bytes at pbData must stay pinned for as long as native code
  /// reads them.
  /// </summary>
  [StructLayout(LayoutKind.Sequential)]
  public struct CRYPTOAPI_BLOB
  {
    public uint cbData;
    public IntPtr pbData;
  }

  [StructLayout(LayoutKind.Sequential)]
  public struct CRYPT_ALGORITHM_IDENTIFIER
  {
    [MarshalAs(UnmanagedType.LPStr)] public string pszObjId;
    public CRYPTOAPI_BLOB Parameters;
  }

  /// <summary>
  /// fCritical is marshaled as a four-byte Win32 BOOL.
  /// </summary>
  [StructLayout(LayoutKind.Sequential)]
  public struct CERT_EXTENSION
  {
    [MarshalAs(UnmanagedType.LPStr)] public string pszObjId;
    [MarshalAs(UnmanagedType.Bool)] public bool fCritical;
    public CRYPTOAPI_BLOB Value;
  }

  /// <summary>
  /// cExtensions counts the contiguous CERT_EXTENSION structs at rgExtension.
  /// </summary>
  [StructLayout(LayoutKind.Sequential)]
  public struct CERT_EXTENSIONS
  {
    public uint cExtensions;
    public IntPtr rgExtension;
  }

  /// <summary>
  /// Eight ushort fields in native order, 16 bytes; wDayOfWeek is third, before wDay.
  /// </summary>
  [StructLayout(LayoutKind.Sequential)]
  public struct SYSTEMTIME
  {
    public ushort wYear;
    public ushort wMonth;
    public ushort wDayOfWeek;
    public ushort wDay;
    public ushort wHour;
    public ushort wMinute;
    public ushort wSecond;
    public ushort wMilliseconds;
  }
}
