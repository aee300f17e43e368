/*
 * Builds the text of the global config merge stylesheet by filling the {Host}, {Port} and
 * {Protocol} placeholders of a resource template. It also hands a deployment address to the shell
 * to start an app.
 */
using System;
using System.Xml.Xsl;

namespace Elvetix.Core.Configuration
{
    public static class ClickOnceHelper
    {
        public const string GlobalConfigMergeFilename = "GlobalConfigMerge.xsl";

        public static string GetGlobalConfigMerge(string host, int port, int protocol)
        {
            // Plain text replacement with no escaping. Port and protocol are written with
            // int.ToString, so 8080 becomes "8080".
            return Resources.GlobalConfigMerge_template.Replace("{Host}", host).Replace("{Port}", port.ToString()).Replace("{Protocol}", protocol.ToString());
        } 

        /// <summary>
        /// Starts a ClickOnce application from its deployment address (the shell opens it).
        /// </summary>
        public static void LaunchApplication(string url)
        {
            System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo(url) { UseShellExecute = true });
        }
    }
}
