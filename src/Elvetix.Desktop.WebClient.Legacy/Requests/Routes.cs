namespace Elvetix.Desktop.WebClient.Legacy.Requests
{
    /// <summary>
    /// Raw Elvetix routes for teh desktop client.
    /// </summary>
    public static class Routes
    {
        /// <summary>
        /// Unique relative path for management requests.
        /// </summary>
        public const string ManagementPath = @"lapi/mc";

        /// <summary>
        /// Unique relative path for kiosk print agent requests.
        /// </summary>
        public const string KioskPrintAgentPath = @"lapi/kpa";

        /// <summary>
        /// Unique relative path for desktop client requests.
        /// </summary>
        public const string DesktopPath = @"lapi/dc";

        /// <summary>
        /// Unique relative path for shared requests.
        /// </summary>
        public const string SharedPath = @"api";
    }
}
