using System;
using System.Xml.Xsl;

namespace Elvetix.Core.Configuration
{
    public static class ClickOnceHelper
    {
        public const string GlobalConfigMergeFilename = "GlobalConfigMerge.xsl";

        public static string GetGlobalConfigMerge(string host, int port, int protocol)
        {
            // Plain text replacement into the XSL template; the values are not escaped for XML.
            return Resources.GlobalConfigMerge_template.Replace("{Host}", host).Replace("{Port}", port.ToString()).Replace("{Protocol}", protocol.ToString());
        } 
    }
}
