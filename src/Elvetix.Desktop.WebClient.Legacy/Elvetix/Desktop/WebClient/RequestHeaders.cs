namespace Elvetix.Desktop.WebClient
{
    /// <summary>
    /// The standard request headers sent with each Shared Elvetix request.
    /// </summary>
    public static class RequestHeaders
    {
        /// <summary>
        /// The header prefix.
        /// </summary>
        public const string ELVETIX_HEADER_PREFIX = "X-BRIVOBEX-";

        /// <summary>
        /// Key indicating the client's name.
        /// </summary>
        public const string CLIENT_NAME = ELVETIX_HEADER_PREFIX + "ClientName";

        /// <summary>
        /// Key indicating the client's type (i.e. iPad, Mobile Browser, Desktop Browser, iPhone App).
        /// </summary>
        public const string CLIENT_TYPE = ELVETIX_HEADER_PREFIX + "ClientType";

        /// <summary>
        /// Key indicating the client's application version (i.e. 4.7.07).
        /// </summary>
        public const string CLIENT_VERSION = ELVETIX_HEADER_PREFIX + "ClientVersion";

        /// <summary>
        /// Key indicating the application instance name.
        /// </summary>
        public const string APP_INSTANCE_NAME = ELVETIX_HEADER_PREFIX + "AppInstanceName";

        /// <summary>
        /// Key indicating the client's profile id.
        /// </summary>
        public const string CLIENT_PROFILE_ID = ELVETIX_HEADER_PREFIX + "ProfileId";

        /// <summary>
        /// The authorization header.
        /// </summary>
        public const string AUTHORIZATION = ELVETIX_HEADER_PREFIX + "Authorization";
    }
}
