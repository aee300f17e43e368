using System.DirectoryServices;
using TalriTia.Windows.DirectoryServices;

namespace TalriTia.Windows.Web.IIS
{
    /// <summary>
    /// An IIS application pool (IIS 6 and later), IIS://localhost/W3SVC/AppPools/{id}.
    /// </summary>
    public class ApplicationPool : DirectoryEntryWrapper
    {
        private const string APPPOOLS_PATH = "IIS://localhost/W3SVC/AppPools";

        public ApplicationPool(string appPoolId) : base(APPPOOLS_PATH + "/" + appPoolId) { }

        /// <summary>
        /// True when the metabase has an AppPools key, i.e. IIS 6 or later.
        /// </summary>
        public static bool AppPoolsSupported
        {
            get { return DirectoryEntry.Exists(APPPOOLS_PATH); }
        }
    }
}
