/*
 * Server facts returned to clients: database name and server, server and e-mail versions, the
 * upload size limit, physical memory, and whether Android support is on.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data
{
    [DataContract]
    public class ZenneRixServerInformation
    {
        public ZenneRixServerInformation()
        { }

        /// <summary>
        /// Fills only the four text fields; the size, memory and Android values stay at zero and
        /// false until set separately.
        /// </summary>
        public ZenneRixServerInformation(string databaseName, string databaseServer, string serverVersion, string emailVersion)
        {
            this.DatabaseName = databaseName;
            this.DatabaseServer = databaseServer;
            this.ServerVersion = serverVersion;
            this.EmailVersion = emailVersion;
        }

        [DataMember] public string DatabaseName { get; set; }
        [DataMember] public string DatabaseServer { get; set; }
        [DataMember] public string ServerVersion { get; set; }
        [DataMember] public string EmailVersion { get; set; }

        [DataMember] public int MaxUploadMessageSize { get; set; }
        [DataMember] public ulong ServerPhysicalMemory { get; set; }
        [DataMember] public bool AndroidEnabled { get; set; }
    }
}
