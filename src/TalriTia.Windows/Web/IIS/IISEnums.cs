using System;

namespace TalriTia.Windows.Web.IIS
{
    /// <summary>
    /// Values of the metabase ServerState property (MD_SERVER_STATE_*).
    /// </summary>
    public enum ServerState
    {
        Starting = 1,
        Started = 2,
        Stopping = 3,
        Stopped = 4,
        Pausing = 5,
        Paused = 6,
        Continuing = 7,
    }

    /// <summary>
    /// Bits of the metabase AccessSSLFlags property (MD_ACCESS_SSL*, MD_ACCESS_*_CERT).
    /// </summary>
    [Flags]
    public enum AccessSSLFlags
    {
        None = 0,
        AccessSSL = 0x8,
        AccessNegotiateCert = 0x20,
        AccessRequireCert = 0x40,
        AccessMapCert = 0x80,
        AccessSSL128 = 0x100,
    }
}
