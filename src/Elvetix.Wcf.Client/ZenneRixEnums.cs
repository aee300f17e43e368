#region Namespace Imports


#endregion // Namespace Imports


namespace Elvetix.Wcf.Client
{
    /// <summary>
    /// What should use to communicate w/ the server
    /// </summary>
    public enum CommunicationProtocol
    {
        /// <summary>
        /// Use generic tcp communication
        /// </summary>
        Tcp,

        /// <summary>
        /// Use http requests
        /// </summary>
        Http,

        Https = Http
    }

    /// <summary>
    /// The way authentication to the client should occur (this should be in line w/ the server)
    /// </summary>
    public enum ZenneRixAuthenticationType
    {
        /// <summary>
        /// Authenticate the user coming in against an intra database
        /// </summary>
        ZenneRix,

        /// <summary>
        /// Authenticate using windows
        /// </summary>
        Windows,

        /// <summary>
        /// Use integrated authentication through different user.
        /// </summary>
        Delegated
    }
}
