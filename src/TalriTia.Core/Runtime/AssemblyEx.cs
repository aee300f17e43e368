using System.IO;
using System.Reflection;

namespace TalriTia.Core.Runtime
{
    /// <summary>
    /// Extra methods for Assembly class
    /// </summary>
    public static class AssemblyEx
    {
        /// <summary>
        /// Returns executable's startup path
        /// </summary>
        public static string EntryAssemblyStartupPath
        {
            get
            {
                // This throws if GetEntryAssembly returns null, as it does under an unmanaged
                // host.
                return Path.GetDirectoryName( Assembly.GetEntryAssembly( ).Location );
            }
        }
    }
}
