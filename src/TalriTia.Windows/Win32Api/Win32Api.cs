/*
 * Declares Windows interop members: a P/Invoke binding to the ANSI MCI command-string function in
 * winmm, string constants holding certificate enhanced key usage object identifiers, and an enum
 * of video-capture window message numbers. The members hold no state and do not call one another.
 * Callers pass MCI command text plus a StringBuilder for the reply, compare certificate usage OIDs
 * with the constants, and send the enum values as message ids to a capture window.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;


namespace TalriTia.Windows.Win32Api
{
  // ---------------------------------------------------------------------------
  // - Win32 API function wrappers (standard Windows)
  // ---------------------------------------------------------------------------
  public static class WinMM
  {
    /// <summary>
    /// The loader resolves this DLL name through the normal search path on the first call to the
    /// extern method, not when the class is loaded.
    /// </summary>
    const string WINMMDLL = "winmm.dll";

    /// <summary>
    /// EntryPoint binds the ANSI export directly, and CharSet.Ansi converts both the command and
    /// the reply as ANSI text, so characters outside the ANSI code page may not round-trip. The int
    /// result is the MCI error code, zero on success. Keep uReturnLength no larger than the
    /// StringBuilder capacity, because the callee writes up to that many characters into it. Pass
    /// IntPtr.Zero for hwndCallback when no notify window is needed.
    /// </summary>
    [DllImport(WINMMDLL, EntryPoint = "mciSendStringA", CharSet = CharSet.Ansi)]
    public static extern int mciSendString(string /*LPCTSTR*/ lpstrCommand, StringBuilder /*LPTSTR*/ lpstrReturnString, int /*UINT*/ uReturnLength, IntPtr /*HANDLE*/ hwndCallback);
  };


  // ---------------------------------------------------------------------------
  public static class XCN_CRYPT_ENHKEY_USAGE_OID_GROUP_ID
  {
    /// <summary>
    /// Values under 1.3.6.1.5.5.7.3 are the standard PKIX extended key usage purposes, and those
    /// under 1.3.6.1.4.1.311 are platform-specific purposes. Compare them as whole strings, for
    /// example against Oid.Value from an X509EnhancedKeyUsageExtension.
    /// </summary>
    public const string XCN_OID_PKIX_KP_SERVER_AUTH = "1.3.6.1.5.5.7.3.1";
    public const string XCN_OID_PKIX_KP_CLIENT_AUTH = "1.3.6.1.5.5.7.3.2";
    public const string XCN_OID_PKIX_KP_CODE_SIGNING = "1.3.6.1.5.5.7.3.3";
    public const string XCN_OID_PKIX_KP_EMAIL_PROTECTION = "1.3.6.1.5.5.7.3.4";
    public const string XCN_OID_PKIX_KP_TIMESTAMP_SIGNING = "1.3.6.1.5.5.7.3.8";
    public const string XCN_OID_KP_CTL_USAGE_SIGNING = "1.3.6.1.4.1.311.10.3.1";
    public const string XCN_OID_KP_TIME_STAMP_SIGNING = "1.3.6.1.4.1.311.10.3.2";
    public const string XCN_OID_PKIX_KP_IPSEC_END_SYSTEM = "1.3.6.1.5.5.7.3.5";
    public const string XCN_OID_PKIX_KP_IPSEC_TUNNEL = "1.3.6.1.5.5.7.3.6";
    public const string XCN_OID_PKIX_KP_IPSEC_USER = "1.3.6.1.5.5.7.3.7";
    public const string XCN_OID_KP_EFS = "1.3.6.1.4.1.311.10.3.4";
    public const string XCN_OID_WHQL_CRYPTO = "1.3.6.1.4.1.311.10.3.5";
    public const string XCN_OID_NT5_CRYPTO = "1.3.6.1.4.1.311.10.3.6";
    public const string XCN_OID_OEM_WHQL_CRYPTO = "1.3.6.1.4.1.311.10.3.7";
    public const string XCN_OID_EMBEDDED_NT_CRYPTO = "1.3.6.1.4.1.311.10.3.8";
    public const string XCN_OID_LICENSES = "1.3.6.1.4.1.311.10.6.1";
    public const string XCN_OID_LICENSE_SERVER = "1.3.6.1.4.1.311.10.6.2";
    public const string XCN_OID_KP_SMARTCARD_LOGON = "1.3.6.1.4.1.311.20.2.2";
    public const string XCN_OID_DRM = "1.3.6.1.4.1.311.10.5.1";
    public const string XCN_OID_KP_QUALIFIED_SUBORDINATION = "1.3.6.1.4.1.311.10.3.10";
    public const string XCN_OID_KP_KEY_RECOVERY = "1.3.6.1.4.1.311.10.3.11";
    public const string XCN_OID_KP_DOCUMENT_SIGNING = "1.3.6.1.4.1.311.10.3.12";
    public const string XCN_OID_IPSEC_KP_IKE_INTERMEDIATE = "1.3.6.1.5.5.8.2.2";
    /// <summary>
    /// This identifier is XCN_OID_KP_EFS with ".1" appended, so a StartsWith check against the EFS
    /// OID would also match it; use exact equality.
    /// </summary>
    public const string XCN_OID_EFS_RECOVERY = "1.3.6.1.4.1.311.10.3.4.1";
    public const string XCN_OID_ROOT_LIST_SIGNER = "1.3.6.1.4.1.311.10.3.9";
    public const string XCN_OID_ANY_APPLICATION_POLICY = "1.3.6.1.4.1.311.10.12.1";
    public const string XCN_OID_DS_EMAIL_REPLICATION = "1.3.6.1.4.1.311.21.19";
    public const string XCN_OID_ENROLLMENT_AGENT = "1.3.6.1.4.1.311.20.2.1";
    public const string XCN_OID_KP_KEY_RECOVERY_AGENT = "1.3.6.1.4.1.311.21.6";
    public const string XCN_OID_KP_CA_EXCHANGE = "1.3.6.1.4.1.311.21.5";
    public const string XCN_OID_KP_LIFETIME_SIGNING = "1.3.6.1.4.1.311.10.3.13";
    public const string XCN_OID_PKIX_KP_OCSP_SIGNING = "1.3.6.1.5.5.7.3.9";
  }


  // ---------------------------------------------------------------------------
  public enum WM_CAP
  {
    /// <summary>
    /// 1024 is WM_USER (0x400), and every member is an offset from it. ANSI and unsuffixed messages
    /// begin at START+2.
    /// </summary>
    WM_CAP_START = 1024, // 0x00000400
    /// <summary>
    /// Unicode twins sit 100 above their ANSI forms. For example, SET_CALLBACK_ERRORW is 1126 =
    /// 1024 + 100 + 2, matching ERRORA at 1026.
    /// </summary>
    WM_CAP_UNICODE_START = 1124, // 0x00000464
    WM_CAP_GET_CAPSTREAMPTR = 1025, // 0x00000401
    WM_CAP_SET_CALLBACK_ERRORW = 1126, // 0x00000466
    WM_CAP_SET_CALLBACK_STATUSW = 1127, // 0x00000467
    WM_CAP_SET_CALLBACK_ERRORA = 1026, // 0x00000402
    WM_CAP_SET_CALLBACK_STATUSA = 1027, // 0x00000403
    /// <summary>
    /// Unsuffixed names share the ANSI numbers. C# allows this, but Enum.ToString or GetName on
    /// 1026 may return either name. A switch also cannot list both this member and ERRORA as
    /// separate cases, because their values are equal.
    /// </summary>
    WM_CAP_SET_CALLBACK_ERROR = 1026, // 0x00000402
    WM_CAP_SET_CALLBACK_STATUS = 1027, // 0x00000403
    WM_CAP_SET_CALLBACK_YIELD = 1028, // 0x00000404
    WM_CAP_SET_CALLBACK_FRAME = 1029, // 0x00000405
    WM_CAP_SET_CALLBACK_VIDEOSTREAM = 1030, // 0x00000406
    WM_CAP_SET_CALLBACK_WAVESTREAM = 1031, // 0x00000407
    WM_CAP_GET_USER_DATA = 1032, // 0x00000408
    WM_CAP_SET_USER_DATA = 1033, // 0x00000409
    WM_CAP_DRIVER_CONNECT = 1034, // 0x0000040a
    WM_CAP_DRIVER_DISCONNECT = 1035, // 0x0000040b
    WM_CAP_DRIVER_GET_NAMEA = 1036, // 0x0000040c
    WM_CAP_DRIVER_GET_VERSIONA = 1037, // 0x0000040d
    WM_CAP_DRIVER_GET_NAMEW = 1136, // 0x00000470
    WM_CAP_DRIVER_GET_VERSIONW = 1137, // 0x00000471
    /// <summary>
    /// Same value as WM_CAP_DRIVER_GET_NAMEA, so a reply to this message uses the ANSI layout, not
    /// the Unicode one.
    /// </summary>
    WM_CAP_DRIVER_GET_NAME = 1036, // 0x0000040c
    WM_CAP_DRIVER_GET_VERSION = 1037, // 0x0000040d
    WM_CAP_DRIVER_GET_CAPS = 1038, // 0x0000040e
    WM_CAP_FILE_SET_CAPTURE_FILEA = 1044, // 0x00000414
    WM_CAP_FILE_GET_CAPTURE_FILEA = 1045, // 0x00000415
    WM_CAP_FILE_SAVEASA = 1047, // 0x00000417
    WM_CAP_FILE_SAVEDIBA = 1049, // 0x00000419
    WM_CAP_FILE_SET_CAPTURE_FILEW = 1144, // 0x00000478
    WM_CAP_FILE_GET_CAPTURE_FILEW = 1145, // 0x00000479
    WM_CAP_FILE_SAVEASW = 1147, // 0x0000047b
    WM_CAP_FILE_SAVEDIBW = 1149, // 0x0000047d
    /// <summary>
    /// Aliases WM_CAP_FILE_SET_CAPTURE_FILEA (1044), so any file name sent with it is read as ANSI
    /// text.
    /// </summary>
    WM_CAP_FILE_SET_CAPTURE_FILE = 1044, // 0x00000414
    WM_CAP_FILE_GET_CAPTURE_FILE = 1045, // 0x00000415
    WM_CAP_FILE_SAVEAS = 1047, // 0x00000417
    WM_CAP_FILE_SAVEDIB = 1049, // 0x00000419
    WM_CAP_FILE_ALLOCATE = 1046, // 0x00000416
    WM_CAP_FILE_SET_INFOCHUNK = 1048, // 0x00000418
    WM_CAP_EDIT_COPY = 1054, // 0x0000041e
    WM_CAP_SET_AUDIOFORMAT = 1059, // 0x00000423
    WM_CAP_GET_AUDIOFORMAT = 1060, // 0x00000424
    WM_CAP_DLG_VIDEOFORMAT = 1065, // 0x00000429
    WM_CAP_DLG_VIDEOSOURCE = 1066, // 0x0000042a
    WM_CAP_DLG_VIDEODISPLAY = 1067, // 0x0000042b
    WM_CAP_GET_VIDEOFORMAT = 1068, // 0x0000042c
    WM_CAP_SET_VIDEOFORMAT = 1069, // 0x0000042d
    WM_CAP_DLG_VIDEOCOMPRESSION = 1070, // 0x0000042e
    WM_CAP_SET_PREVIEW = 1074, // 0x00000432
    WM_CAP_SET_OVERLAY = 1075, // 0x00000433
    WM_CAP_SET_PREVIEWRATE = 1076, // 0x00000434
    WM_CAP_SET_SCALE = 1077, // 0x00000435
    WM_CAP_GET_STATUS = 1078, // 0x00000436
    WM_CAP_SET_SCROLL = 1079, // 0x00000437
    WM_CAP_GRAB_FRAME = 1084, // 0x0000043c
    WM_CAP_GRAB_FRAME_NOSTOP = 1085, // 0x0000043d
    WM_CAP_SEQUENCE = 1086, // 0x0000043e
    WM_CAP_SEQUENCE_NOFILE = 1087, // 0x0000043f
    WM_CAP_SET_SEQUENCE_SETUP = 1088, // 0x00000440
    WM_CAP_GET_SEQUENCE_SETUP = 1089, // 0x00000441
    WM_CAP_SET_MCI_DEVICEA = 1090, // 0x00000442
    WM_CAP_GET_MCI_DEVICEA = 1091, // 0x00000443
    WM_CAP_SET_MCI_DEVICEW = 1190, // 0x000004a6
    WM_CAP_GET_MCI_DEVICEW = 1191, // 0x000004a7
    /// <summary>
    /// Equal to WM_CAP_SET_MCI_DEVICEA; the Unicode form is 1190, which is 1090 + 100.
    /// </summary>
    WM_CAP_SET_MCI_DEVICE = 1090, // 0x00000442
    WM_CAP_GET_MCI_DEVICE = 1091, // 0x00000443
    WM_CAP_STOP = 1092, // 0x00000444
    WM_CAP_ABORT = 1093, // 0x00000445
    WM_CAP_SINGLE_FRAME_OPEN = 1094, // 0x00000446
    WM_CAP_SINGLE_FRAME_CLOSE = 1095, // 0x00000447
    WM_CAP_SINGLE_FRAME = 1096, // 0x00000448
    WM_CAP_PAL_OPENA = 1104, // 0x00000450
    WM_CAP_PAL_SAVEA = 1105, // 0x00000451
    WM_CAP_PAL_OPENW = 1204, // 0x000004b4
    WM_CAP_PAL_SAVEW = 1205, // 0x000004b5
    /// <summary>
    /// WM_CAP_PAL_OPEN and WM_CAP_PAL_SAVE alias the A variants (1104 and 1105). Their W twins,
    /// 1204 and 1205, are the highest values in the enum.
    /// </summary>
    WM_CAP_PAL_OPEN = 1104, // 0x00000450
    WM_CAP_PAL_SAVE = 1105, // 0x00000451
    WM_CAP_PAL_PASTE = 1106, // 0x00000452
    WM_CAP_PAL_AUTOCREATE = 1107, // 0x00000453
    WM_CAP_PAL_MANUALCREATE = 1108, // 0x00000454
    WM_CAP_SET_CALLBACK_CAPCONTROL = 1109, // 0x00000455
    /// <summary>
    /// UNICODE_END and END are both 1205, the same as PAL_SAVEW. Every member lies between 1024 and
    /// 1205 inclusive, so a range check from START to END accepts all of them.
    /// </summary>
    WM_CAP_UNICODE_END = 1205, // 0x000004b5
    WM_CAP_END = 1205, // 0x000004b5
  }
}
