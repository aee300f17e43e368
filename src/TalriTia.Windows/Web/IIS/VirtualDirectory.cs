using System;
using System.Collections.Generic;
using System.DirectoryServices;
using System.IO;
using TalriTia.Windows.DirectoryServices;
using TalriTia.Core.Collections.Generic;
using TalriTia.Core;
using System.Text.RegularExpressions;
using System.Net;
using System.Collections;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Web.Configuration;
using System.Configuration;

namespace TalriTia.Windows.Web.IIS
{
    public class VirtualDirectory : DirectoryEntryWrapper
    {
        private const string KEYTYPE_IISDIR = "IIsWebDirectory";
        private const string KEYTYPE_IISVDIR = "IIsWebVirtualDir";

        private DefaultDocumentCollection _defaultDocuments;
        private System.Configuration.Configuration _webConfig;

        private WebSite _webSite;

        #region Constructors

        public VirtualDirectory(string vDir)
            : this(1, vDir)
        {
        }

        public VirtualDirectory(uint siteID, string virtualDirectory) : base(GetDirectoryEntryPath(siteID, virtualDirectory))
        {
        }

        public VirtualDirectory(string metabasePath, string vDir)
            : base(GetDirectoryEntryPath(WebSite.GetSiteID(metabasePath), vDir))
        {
        }

        private static string GetDirectoryEntryPath(uint siteID, string virtualPath)
        {
            // Site IDs start at 1, and GetSiteID returns 0 when it cannot parse a path, so 0 is
            // rejected here rather than turned into a path that cannot bind.
            if (siteID == 0)
                throw new ArgumentException("The siteID cannot be 0.", nameof(siteID));

            Guard.ArgumentNotNullOrEmptyString(virtualPath, nameof(virtualPath));

            String iisServer = "localhost";

            // Only leading and trailing slashes are removed; an inner slash such as "a/b" stays
            // and addresses a nested entry under ROOT.
            virtualPath = virtualPath.Trim('/');

            return string.Format("IIS://{0}/W3SVC/{1}/ROOT/{2}", iisServer, siteID, virtualPath);
        }

        #endregion

        #region Static Methods

        /// <summary>
        /// Scans every virtual directory of every site and returns the first whose Path matches;
        /// returns null if none does. Entries without a Path are skipped.
        /// </summary>
        public static VirtualDirectory FromPhysicalPath(string vDirPhysPath)
        {
            if (string.IsNullOrEmpty(vDirPhysPath))
                throw new ArgumentException("The virtual directories physical path cannot be null.", nameof(vDirPhysPath));

            // Trailing backslashes are dropped on both sides of the comparison, so "C:\x\" and
            // "C:\x" match, and the match ignores case.
            vDirPhysPath = vDirPhysPath.TrimEnd('\\');

            var lsSites = WebSite.GetAllWebSites();
            foreach (WebSite webSite in lsSites)
            {
                foreach (VirtualDirectory vDir in webSite.VirtualDirectories)
                {
                    // PhysicalPath returns null when the Path lookup fails with 0x80070003, so the
                    // null check keeps such entries from throwing.
                    if (null != vDir.PhysicalPath &&
                        vDir.PhysicalPath.TrimEnd('\\').Equals(vDirPhysPath, StringComparison.InvariantCultureIgnoreCase))
                    {
                        return vDir;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// </summary>
        /// <param name="vDirPhysPath"></param>
        /// <param name="virtualDirectory">
        /// A virtual directory version of the form: /VirtualDirName
        /// </param>
        /// <returns></returns>
        public static VirtualDirectory FromPhysicalPath(string vDirPhysPath, string virtualDirectory)
        {
            if (string.IsNullOrEmpty(vDirPhysPath))
                throw new ArgumentException("The virtual directories physical path cannot be null.", nameof(vDirPhysPath));
            Guard.ArgumentNotNull(virtualDirectory, nameof(virtualDirectory));
            // The name must begin with "/" because VirtualDirectoryPath always carries a leading
            // slash; a name like "MyApp" could never match.
            if (!virtualDirectory.StartsWith("/", StringComparison.OrdinalIgnoreCase))
                throw new ArgumentException("The virtual directory cannot be relative", nameof(virtualDirectory));

            vDirPhysPath = vDirPhysPath.TrimEnd('\\');

            var lsSites = WebSite.GetAllWebSites();
            foreach (WebSite webSite in lsSites)
            {
                foreach (VirtualDirectory vDir in webSite.VirtualDirectories)
                {
                    if (
                        null != vDir.PhysicalPath &&
                        vDir.PhysicalPath.TrimEnd('\\')
                                    .Equals(
                                        vDirPhysPath, StringComparison.InvariantCultureIgnoreCase) &&
                        null != vDir.VirtualDirectoryPath &&
                        vDir.VirtualDirectoryPath.Equals(virtualDirectory, StringComparison.OrdinalIgnoreCase))
                    {
                        return vDir;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Throws NullReferenceException if no site has that ServerComment, because FromSiteName
        /// returns null. Returns null when the site has no such directory.
        /// </summary>
        public static VirtualDirectory FromSiteNameAndVDirName(string siteName, string vDirName)
        {
            var webSite = WebSite.FromSiteName(siteName);
            vDirName = vDirName.Trim('/');
            foreach (VirtualDirectory vDir in webSite.VirtualDirectories)
            {
                if (vDir.Name.Equals(vDirName, StringComparison.InvariantCultureIgnoreCase))
                    return vDir;
            }
            return null;
        }

        /// <summary>
        /// Returns the first match across all sites in enumeration order, so the same name under
        /// two sites resolves to the lower-listed site.
        /// </summary>
        public static VirtualDirectory FromVirtualDirName(string vDirName)
        {
            vDirName = vDirName.Trim('/');

            var lsSites = WebSite.GetAllWebSites();
            foreach (WebSite webSite in lsSites)
            {
                foreach (VirtualDirectory vDir in webSite.VirtualDirectories)
                {
                    if (vDir.Name.Trim('/').Equals(vDirName, StringComparison.InvariantCultureIgnoreCase))
                        return vDir;
                }
            }
            return null;
        }

        public static VirtualDirectory Create(
                            string vDirName, // = /SiteTest2
                            string physicalPath, // = C:\projects\CrmIISLogsAPI.Site
                            bool bCreatePhysDirectoryIfNotExists,
                            bool bCreateApp)
        {
            return Create(1, vDirName, physicalPath, bCreatePhysDirectoryIfNotExists, bCreateApp);
        }

        /// <summary>
        /// Ensures the physical folder exists, then returns the existing metabase entry if one is
        /// found, otherwise creates it (optionally as an application) and commits. Any failure
        /// after the site entry is bound is rethrown as "Already Exists", whatever the real cause.
        /// </summary>
        public static VirtualDirectory Create(
                            uint siteID,
                            string vDirName, // = /SiteTest2
                            string physicalPath, // = C:\projects\CrmIISLogsAPI.Site
                            bool bCreatePhysDirectoryIfNotExists,
                            bool bCreateApp)
        {
            // The folder is checked or created before the metabase is touched, so a missing folder
            // with bCreatePhysDirectoryIfNotExists false throws before anything is written.
            bool bPhysicalPathExists = Directory.Exists(physicalPath);
            if (bCreatePhysDirectoryIfNotExists)
            {
                if (!bPhysicalPathExists)
                    Directory.CreateDirectory(physicalPath);
            }
            else
            {
                if (!bPhysicalPathExists)
                    throw new DirectoryNotFoundException("Could not locate directory: \"" + physicalPath + "\"");
            }

            string hostName = Dns.GetHostName();
            DirectoryEntry iis;

            try
            {
                string iisServerPath = WebSite.GetEntryPath(siteID);
                iis = new DirectoryEntry(iisServerPath);
            }
            catch (Exception ex)
            {
                throw new Exception("Could not connect to: " + hostName, ex);
            }

            // This lookup sits outside the try below, so a site with no Root entry throws directly
            // rather than being wrapped.
            DirectoryEntry rootFolder = iis.Children.Find("Root", KEYTYPE_IISVDIR);
            try
            {
                DirectoryEntry d = null;
                // A successful Find means the entry already exists; it is returned unchanged, and
                // the physicalPath and bCreateApp arguments are not applied to it.
                try
                {
                    //Check to see if this entry already exists
                    d = rootFolder.Children.Find(vDirName, KEYTYPE_IISVDIR);

                    rootFolder.Close();
                    rootFolder.Dispose();
                    
                    iis.Close();
                    iis.Dispose();
                    return new VirtualDirectory(siteID, vDirName);
                }
                catch (DirectoryNotFoundException)
                {
                }
                catch (Exception)
                {
                }
                finally
                {
                    if (d != null)
                    {
                        d.Close();
                        d.Dispose();
                    }
                }

                DirectoryEntry newVDir = rootFolder.Children.Add(vDirName, KEYTYPE_IISVDIR);

                newVDir.Properties["AccessRead"].Add(true);
                // Path is inserted at index 0 so it becomes the property's first value; AccessRead
                // is added as a new value.
                newVDir.Properties["Path"].Insert(0, physicalPath);

                if (bCreateApp)
                {
                    // AppCreate must run before AppFriendlyName is written, since the application
                    // properties are set up by that call.
                    newVDir.Invoke("AppCreate", new object[] { true });
                    newVDir.Properties["AppFriendlyName"][0] = vDirName;
                }

                //It's time to update the entry
                newVDir.CommitChanges();
                //Make sure the ROOT folder is updated
                rootFolder.CommitChanges();
                //Make sure the main entry of the IIS web is updated
                iis.CommitChanges();

                newVDir.Close();
                newVDir.Dispose();

                rootFolder.Close();
                rootFolder.Dispose();

                iis.Close();
                iis.Dispose();
                return new VirtualDirectory(siteID, vDirName);
            }
            catch (Exception ex)
            {
                // Every exception in this block, including a failure of Add or CommitChanges, is
                // reported with the "Already Exists" message. The original error is kept as
                // InnerException.
                throw new Exception("Virtual Directory " + vDirName + " Already Exists", ex);
            }
        }

        public bool Delete()
        {
            return Delete(WebSite.Id, VirtualDirectoryPath);
        }

        /// <summary>
        /// Binds to the directory's own entry, then looks up that entry by name and class under its
        /// parent and removes it. Returns true whenever no exception is thrown.
        /// </summary>
        public static bool Delete(uint siteID, string virtualPath)
        {
            string path = GetDirectoryEntryPath(siteID, virtualPath);


            DirectoryEntry self = new DirectoryEntry(path);
            DirectoryEntry d = self.Parent;
            DirectoryEntries entries = d.Children;
            DirectoryEntry vDir = entries.Find(self.Name, self.SchemaClassName.ToString());
            entries.Remove(vDir);
            d.CommitChanges();
            return true;
        }
        #endregion

        #region DirectoryEntry Properties

        /// <summary>
        /// Returns the name of the virtual directory compenent of the virtual directory path.
        /// </summary>
        public override string Name
        {
            get { return Entry.Name; }
        }

        /// <summary>
        /// Returns the virutal directory path of the virtual directory. Something similar to: /SiteTest
        /// </summary>
        /// <remarks>
        /// Since this is the last entry within the virtual directory path, 
        /// it will always be prepended with a '/' and contain no additional '/' characters.
        /// </remarks>
        public string VirtualDirectoryPath
        {
            // Entry.Name has no slashes, so the result is a single segment, for example
            // "/SiteTest".
            get { return "/" + this.Name; }
        }

        /// <summary />
        /// <remarks>
        /// BitArray value that identifies virtual directory access permissions. Can be any 
        /// combination of the following flags. Use the Convert.ToInt32 method to convert 
        /// each individual value returned by the Value property.
        /// 
        ///     Flag                        Hexidecimal Value   Meaning
        ///     MD_ACCESS_READ              1                   Gives read permission to the virtual directory.
        ///     MD_ACCESS_WRITE             2                   Gives write permission to the virtual directory.
        ///     MD_ACCESS_EXECUTE           4                   Gives execute permission to the virtual directory.
        ///     MD_ACCESS_SOURCE            10                  Gives source permissions to the virtual directory.
        ///     MD_ACCESS_NO_REMOTE_READ    1000                Prevents remote read permission to the virtual directory.
        ///     MD_ACCESS_NO_REMOTE_WRITE   2000                Prevents remote write permission to the virtual directory.
        ///     MD_ACCESS_NO_REMOTE_EXECUTE 4000                Prevents remote execute permission to the virtual directory.
        ///     MD_ACCESS_NO_REMOTE_SOURCE  10000               Prevents remote source permission to the virtual directory.
        /// </remarks>
        public int AccessFlags
        {
            get { return Convert.ToInt32(GetPropertyValue("AccessFlags")); }
            set { SetPropertyValue("AccessFlags", value); }
        }

        /// <summary />
        /// <remarks>
        /// Int32 value that identifies Secure Sockets Layer (SSL) access permissions. 
        /// Can be any combination of the following flags.Use the Convert.ToInt32 method 
        /// to convert each individual value returned by the Value property.
        /// 
        ///     Flag                        Value   Meaning
        ///     MD_ACCESS_SSL               8       Uses Secure Sockets Layer (SSL).
        ///     MD_ACCESS_SSL128            100     Allows 128-bit length encryption keys.
        ///     MD_ACCESS_MAP_CERT          80      Maps client certificates to a Windows NT user account.
        ///     MD_ACCESS_REQUIRE_CERT      40      Requires client certificates.
        ///     MD_ACCESS_NEGO_CERT         20      Negotiates client certificates.
        /// </remarks>
        public AccessSSLFlags AccessSSLFlags
        {
            get { return (AccessSSLFlags)Convert.ToInt32(GetPropertyValue("AccessSSLFlags")); }
            set { SetPropertyValue("AccessSSLFlags", (int)value); }
        }

        /// <summary>
        /// Gets or sets the comma-delimited list of default documents that IIS serves.
        /// </summary>
        public DefaultDocumentCollection DefaultDocuments
        {
            get
            {
                if (null == _defaultDocuments)
                {
                    // Reads only the first value of DefaultDoc. The parsed collection is cached
                    // until CommitChanges writes it back and drops it.
                    string docs = Entry.Properties["DefaultDoc"][0].ToString(); // always grabs first item in collection.
                    _defaultDocuments = new DefaultDocumentCollection(docs);
                }
                return _defaultDocuments;
            }
        }

        private void SetDefaultDocuments(string defaultDocuments)
        {
            // An empty list clears the property instead of storing "", which leaves the value to
            // whatever the parent level supplies.
            if (string.IsNullOrEmpty(defaultDocuments))
            {
                ClearProperty("DefaultDoc");
            }
            else
            {
                Entry.Properties["DefaultDoc"][0] = defaultDocuments;
            }
        }

        /// <summary>
        /// Returns a value indicating whether the DefaultDoc feature is enabled. 
        /// If it is enabled, documents are returned even if no document name is 
        /// specified in the request.

        /// </summary>
        public bool DefaultDocumentsEnabled
        {
            get { return Convert.ToBoolean(Entry.Properties["EnableDefaultDoc"][0]); }
            set { Entry.Properties["EnableDefaultDoc"][0] = value; }
        }

        public string PhysicalPath
        {
            get
            {
                try
                {
                    return (string)GetPropertyValue("Path");
                }
                catch (COMException zEx)
                {
                    // zEx.ErrorCode = -2147024893
                    if ((uint)zEx.ErrorCode == 0x80070003)
                    {
                        return null;
                    }
                    else
                    {
                        throw;
                    }
                }
            }
        }

        /// <summary>
        /// Returns true if SSL (HTTPS) is required
        /// </summary>
        public bool IsSSLRequired
        {
            // The flag test is true only when the AccessSSL bit is set, whatever other bits
            // AccessSSLFlags holds.
            get { return (this.AccessSSLFlags & AccessSSLFlags.AccessSSL) == AccessSSLFlags.AccessSSL; }
        }

        /// <summary/>
        /// <remarks>
        /// Metabase path in the form:  IIS://ServerName/W3SVC/WebSiteID/ROOT/VirtualDirName/V1.0
        /// </remarks>
        public string MetabasePath
        {
            get { return Entry.Path; }
        }

        /// <summary />
        /// <remarks>
        /// Returns the metabase path in the form: /LM/W3SVC/ExtractedSiteID/Root/VirtualDirName.
        /// Everything after the virtual directory name is striped off.
        /// </remarks>
        public string ShortMetabasePath // note: mustn't return the rest of the path, everything after the vdir name
        {
            get { return GetShortMetabasePathName(MetabasePath); }
        }

        /// <summary />
        /// <remarks>
        /// String value that identifies the application friendly name.
        /// </remarks>
        public string AppFriendlyName
        {
            get { return (string)GetPropertyValue("AppFriendlyName"); }
            set { Entry.Properties["AppFriendlyName"][0] = value; }
        }

        /// <summary>
        /// Boolean value that determines whether clients can read or download files 
        /// in the virtual root or directory. True gives clients read permission. 
        /// Otherwise, false.
        /// </summary>
        public bool AccessRead
        {
            get { return Convert.ToBoolean(Entry.Properties["AccessRead"][0]); }
            set { Entry.Properties["AccessRead"][0] = value; }
        }

        /// <summary>
        /// Boolean value that determines whether client sessions can obtain scripting 
        /// or programming resources related to restricted files. True gives clients 
        /// access to scripting and programming resources. Otherwise false.
        /// </summary>
        public bool AccessExecute
        {
            get { return Convert.ToBoolean(Entry.Properties["AccessExecute"][0]); }
            set { Entry.Properties["AccessExecute"][0] = value; }
        }

        /// <summary>
        /// Boolean value that determines whether clients can upload or change files in 
        /// the Virtual directory. True gives clients write permission. Otherwise, false.
        /// </summary>
        public bool AccessWrite
        {
            get { return Convert.ToBoolean(Entry.Properties["AccessWrite"][0]); }
            set { Entry.Properties["AccessWrite"][0] = value; }
        }

        /// <summary>
        /// Boolean value that determines whether clients can run scripts in this directory. 
        /// True gives clients access to scripting and programming resources. 
        /// Otherwise false.
        /// </summary>
        public bool AccessScript
        {
            get { return Convert.ToBoolean(Entry.Properties["AccessScript"][0]); }
            set { Entry.Properties["AccessScript"][0] = value; }
        }

        /// <summary>
        /// Boolean value that determine whether the client can use NTLM authentication. 
        /// True means clients can log on to Windows directory resources by using 
        /// Microsoft's NT LAN Manager security features. Otherwise, false.
        /// </summary>
        public bool AuthNTLM
        {
            get { return Convert.ToBoolean(Entry.Properties["AuthNTLM"][0]); }
            set { Entry.Properties["AuthNTLM"][0] = value; }
        }

        /// <summary>
        /// Boolean value that determines whether the server allows anonymous client connections 
        /// for the directory. True allows clients to connect with the anonymous account. 
        /// Otherwise, false.
        /// </summary>
        public bool AuthAnonymous
        {
            get { return Convert.ToBoolean(Entry.Properties["AuthAnonymous"][0]); }
            set { Entry.Properties["AuthAnonymous"][0] = value; }
        }

        /// <summary>
        /// Boolean value that determines whether clients can view the contents of a directory 
        /// if the server cannot locate a default content page in the directory. True allows 
        /// directory browsing. False prevents directory browsing and generates an error message 
        /// if the directory does not contain a default content page.
        /// </summary>
        public bool EnabledDirectoryBrowsing
        {
            get { return Convert.ToBoolean(Entry.Properties["EnableDirBrowsing"][0]); }
            set { Entry.Properties["EnableDirBrowsing"][0] = value; }
        }

        public bool DoStaticCompression
        {
            // The direct cast throws if the property is unset, because Value is then null rather
            // than a bool.
            get { return (bool)Entry.Properties["DoStaticCompression"].Value; }
            set { Put("DoStaticCompression", value); }
        }

        #endregion

        #region Other Properties

        public PropertyCollection Properties
        {
            get { return Entry.Properties; }
        }
        #endregion

        /// <summary>
        /// Indicates whether or not a virtual directory should be excluded from display
        /// </summary>
        /// <remarks>
        /// Uses convention-over-configuration approach to determine if a virtual directory should be exclused.
        /// </remarks>
        /// <param name="vDirName">virtual directory name to test for exclusion</param>
        /// <returns></returns>
        public static bool IsExcluded(string vDirName)
        {
            // "_" prefixes and the listed names are system or helper entries; GetVirtualPaths
            // omits them when asked for user paths only. Matching is case-sensitive.
            return string.IsNullOrEmpty(vDirName)
                || vDirName.StartsWith("_")
                || vDirName == "aspnet_client"
                || vDirName == "bin"
                || vDirName == "localstart.asp";
        }

        public void SetAspNetVersion()
        {
            // Passes the running CLR version.
            SetAspNetVersion(Environment.Version.ToString());
        }

        public void SetAspNetVersion(string version)
        {
            // http://smallbasic.wordpress.com/2009/12/16/scripting-aspnet_regiis-exe/
            // aspnet_regiis registers its own version, so the one in the framework folder named
            // after the requested version is run (4.0.30319.42000 gives v4.0.30319).
            Version v = new Version(version);
            string aspNetRegIISPath = Path.Combine(Path.GetDirectoryName(Path.GetDirectoryName(GetAspNetRegIISPath())),
                string.Format("v{0}.{1}.{2}", v.Major, v.Minor, v.Build), "aspnet_regiis.exe");

            // http://msdn.microsoft.com/en-us/library/system.diagnostics.process.aspx
            Process proc = new Process();

            proc.StartInfo.UseShellExecute = true;
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
            proc.StartInfo.FileName = aspNetRegIISPath;

            // Quotes are stripped from the name so it cannot end the quoted -s argument early.
            string args = string.Format("-s \"/W3SVC/{0}/Root/{1}\"", WebSite.Id, Name.Replace("\"", string.Empty));
            proc.StartInfo.Arguments = args;

            proc.Start();
            // Blocks until aspnet_regiis exits; the exit code is not checked.
            proc.WaitForExit();
        }

        public string AspNetVersion
        {
            get
            {
                string aspNetRegIISPath = GetAspNetRegIISPath();

                Process proc = new Process();
                // Redirecting stdout requires UseShellExecute false.
                proc.StartInfo.UseShellExecute = false;
                proc.StartInfo.CreateNoWindow = true;
                proc.StartInfo.RedirectStandardOutput = true;
                proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
                proc.StartInfo.FileName = aspNetRegIISPath;

                proc.StartInfo.Arguments = "-lk";

                proc.Start();
                // Stdout is read to the end before waiting for exit, so a full pipe buffer cannot
                // hang the child.
                string text = proc.StandardOutput.ReadToEnd();
                proc.WaitForExit();

                // Parse out the version
                string pattern = string.Format(@"^W3SVC/{0}/ROOT/{1}/\t(?<version>[0-9\.]+)$", WebSite.Id, Name);
                Match m = Regex.Match(text, pattern, RegexOptions.IgnoreCase | RegexOptions.Multiline);
                string foundVersion = null;
                if (null != m && m.Success)
                {
                    Group g = m.Groups["version"];
                    if (null != g && g.Success)
                        foundVersion = g.Value;
                }

                // Returns null when no registration line matches this directory.
                return foundVersion;
            }
        }

        public System.Configuration.Configuration WebConfig
        {
            get
            {
                if (_webConfig == null)
                {
                    var map = new WebConfigurationFileMap();
                    // Maps the virtual path to the physical folder as an application root, so the
                    // directory's web.config is opened without going through the IIS runtime. The
                    // result is cached for the life of this object.
                    map.VirtualDirectories.Add("/" + this.Name, new VirtualDirectoryMapping(this.PhysicalPath, true));
                    _webConfig = WebConfigurationManager.OpenMappedWebConfiguration(map, "/" + this.Name);
                }
                return _webConfig;
            }
        }

        private static string GetAspNetRegIISPath()
        {
            return Path.Combine(RuntimeEnvironment.GetRuntimeDirectory(), "aspnet_regiis.exe");
        }

        #region Additional Methods

        public static List<VirtualDirectory> GetAllVirtualPaths()
        {
            return GetAllVirtualPaths(false);
        }

        /// <summary>
        /// bJustGetUserPaths is not passed on; every virtual directory of every site is returned.
        /// </summary>
        public static List<VirtualDirectory> GetAllVirtualPaths(bool bJustGetUserPaths)
        {
            List<WebSite> sites = WebSite.GetAllWebSites();
            List<VirtualDirectory> paths = new List<VirtualDirectory>();
            foreach (WebSite site in sites)
            {
                paths.AddRange(site.VirtualDirectories);
            }
            return paths;
        }

        public static List<VirtualDirectory> GetVirtualPaths(uint siteID)
        {
            return GetVirtualPaths(siteID, false);
        }

        /// <summary>
        /// Returns list of virtual paths on the web server for the specified site
        /// </summary>
        /// <remarks>
        /// Bitwise references:
        /// http://blogs.msdn.com/rickandy/archive/2005/01/27/362216.aspx
        /// http://www.gamedev.net/community/forums/topic.asp?topic_id=337140
        /// </remarks>
        /// <param name="siteID">unique identifier number of a specific web site. Set to 1 for default web site</param>
        /// <param name="bJustUserpaths">true to leave out the excluded virtual directories</param>
        /// <returns>List of virtual paths</returns>
        public static List<VirtualDirectory> GetVirtualPaths(uint siteID, bool bJustUserpaths)
        {

            try
            {
                DirectoryEntry iis = new DirectoryEntry(WebSite.GetEntryPath(siteID));
                DirectoryEntry rootFolder = iis.Children.Find("Root", KEYTYPE_IISVDIR);

                List<VirtualDirectory> paths = new List<VirtualDirectory>();
                // Only direct children of Root are listed; nested directories are not.
                foreach (DirectoryEntry childDir in rootFolder.Children)
                {
                    if (!bJustUserpaths || !IsExcluded(childDir.Name))
                    {
                        try
                        {
                            // Entries that fail to wrap are skipped without error, so the list can
                            // be shorter than Root's child count.
                            paths.Add(new VirtualDirectory(siteID, childDir.Name));
                        }
                        catch (Exception)
                        {
                        }
                    }
                }

                return paths;
            }
            catch (Exception exception)
            {
                throw new Exception("Error retrieving virtual directories", exception);
            }
        }

        /// <summary>
        /// Returns the website for the virtual directory. 
        /// Virtual paths are unique across the entire IIS infrastructure on a single server.
        /// </summary>
        /// <param name="vDirName"></param>
        public static WebSite GetWebSite(string vDirName)
        {
            List<WebSite> lsSites = WebSite.GetAllWebSites();
            foreach (WebSite site in lsSites)
            {
                //all virtual paths in the metabase
                foreach (VirtualDirectory vd in GetVirtualPaths(site.Id, true))
                {
                    if (vd.Name.Equals(vDirName))
                    {
                        return site;
                    }
                }
            }
            return null;
        }

        private static string FixVDirName(string vDir)
        {
            return "/" + vDir.TrimStart('/');
        }

        public static string GetMetabasePath(string vDirName)
        {
            WebSite site = GetWebSite(vDirName);

            if (site != null)
            {
                return site.MetabasePath;
            }
            return null;
        }

        public static bool DoesVirtualDirectoryExist(string vDir)
        {
            foreach (VirtualDirectory app in GetAllVirtualPaths())
            {
                if (app.Name.Equals(vDir))
                {
                    return true;
                }
            }
            return false;
        }

        public static string GetVDirNameFromPhysicalPath(string filepath)
        {
            foreach (WebSite site in WebSite.GetAllWebSites())
            {
                foreach (VirtualDirectory vd in GetVirtualPaths(site.Id))
                {
                    // Entries whose PhysicalPath is null are skipped. Unlike FromPhysicalPath,
                    // trailing backslashes must match exactly.
                    if (null != vd.PhysicalPath && vd.PhysicalPath.Equals(filepath, StringComparison.InvariantCultureIgnoreCase))
                    {
                        return vd.Name;
                    }
                }
            }
            return null;
        }

        public static string GetPhysicalPathOfVDir(string vDirName)
        {
            // Always resolves against site 1.
            VirtualDirectory d = new VirtualDirectory(vDirName);
            return d.PhysicalPath;
        }

        public static string GetPhysicalPathOfVDir(uint siteID, string vDirName)
        {

            // d is disposed before the outer return runs, but PhysicalPath has already been read
            // by then. The null check is always true after new.
            using (VirtualDirectory d = new VirtualDirectory(siteID, vDirName))
            {
                if (d != null)
                {
                    return d.PhysicalPath;
                }
            }
            return null;
        }

        public static string GetPhysicalPathOfVDir(string siteName, string vDirName)
        {
            var vd = FromSiteNameAndVDirName(siteName, vDirName);
            return vd?.PhysicalPath;
        }
        #endregion

        #region Manually Loaded entries

        public WebSite WebSite
        {
            get
            {
                if (_webSite == null)
                    _webSite = new WebSite(WebSite.GetShortSiteMetabasePath(MetabasePath));

                return _webSite;
            }
        }

        public ApplicationPool ApplicationPool
        {
            get
            {
                // Returns null on servers where application pools are not supported.
                if (!ApplicationPool.AppPoolsSupported)
                    return null;

                return new ApplicationPool((string)Entry.Properties["AppPoolId"].Value);
            }
        }


        #endregion


        /// <summary />
        /// <param name="fullmetabasepath">
        /// Path of form: IIS://ServerName/W3SVC/WebSiteID/ROOT/VirtualDirName/V1.0
        /// </param>
        /// <returns>
        /// The appropriate path for accessing a virtual directory in the metabase.
        /// In the example of fullmetabasepath, the return value would be: 
        /// /LM/W3SVC/ExtractedSiteID/ROOT/VirtualDirName
        /// </returns>
        public static string GetShortMetabasePathName(string fullmetabasepath)
        {
            string metaBaseBegin = "IIS://";
            string metaBaseServer = "W3SVC";

            if (!fullmetabasepath.StartsWith(metaBaseBegin))
                return fullmetabasepath;

            // Find server

            int idx = metaBaseBegin.Length;
            if (idx >= fullmetabasepath.Length)
                return fullmetabasepath;

            // find our server string
            idx = fullmetabasepath.IndexOf("/", idx);

            if (idx + metaBaseServer.Length >= fullmetabasepath.Length &&
                fullmetabasepath.Substring(idx + 1, metaBaseServer.Length).Equals(metaBaseServer))
                return fullmetabasepath;

            // idx is -1 when no "/" follows the server; Substring(0) then takes the whole input.
            string shortPath = fullmetabasepath.Substring(idx + 1);
            string[] parts = shortPath.Split('/');
            if (parts.Length > 4)
                shortPath = string.Join("/", parts, 0, 4);
            return "/LM/" + shortPath;
        }

        #region Urls
        private string GetUrlStringFormat()
        {
            string url = "http";
            WebSite site = WebSite;

            string port = String.Empty;
            // The scheme and port follow this directory's SSL flag, not whether the site has
            // secure bindings.
            if ((AccessSSLFlags & AccessSSLFlags.AccessSSL) == AccessSSLFlags.AccessSSL)
            {
                int siteSSLPort = site.SSLPort;
                if (siteSSLPort >= 0 && siteSSLPort != 443)
                {
                    port = siteSSLPort.ToString();
                }
                url += "s";
            }
            else
            {
                int sitePort = site.Port;
                if (sitePort >= 0 && sitePort != 80)
                {
                    port = sitePort.ToString();
                }
            }
            // The host is added later through String.Format, so the rest of the URL must contain
            // no literal braces.
            url += @"://{0}";
            if (!String.IsNullOrEmpty(port))
            {
                url += ":" + port;
            }
            url += VirtualDirectoryPath;

            return url;
        }

        public Uri LocalUrl
        {
            get { return new Uri(String.Format(GetUrlStringFormat(), "localhost")); }
        }

        public Uri MachineUrl
        {
            get { return new Uri(String.Format(GetUrlStringFormat(), Dns.GetHostName())); }
        }
        #endregion
        /// <summary />
        /// <remarks>
        /// Applies any new changes to the DefaultDocuments collection
        /// </remarks>
        public override void CommitChanges()
        {
            // apply the default documents
            if (null != _defaultDocuments)
            {
                // Writes back only if the list was edited. The cache is dropped afterwards so the
                // next read reloads it from the metabase.
                if (_defaultDocuments.Changed)
                {
                    SetDefaultDocuments(_defaultDocuments.GetDocumentListString());
                    // drop the default documents, as they have been applied.
                    _defaultDocuments = null;
                }
            }
            // The default-document value must be set before base.CommitChanges, or it would not be
            // part of this commit.
            base.CommitChanges();
        }//~CommitChanges()

        /// <summary />
        /// <remarks>
        /// Disposes of the cached web site.
        /// </remarks>
        protected override void Dispose(bool fromUser)
        {
            // Only an explicit Dispose releases the cached site; errors while doing so are ignored
            // so that base disposal still runs.
            if (fromUser)
            {
                try
                {
                    if (null != _webSite)
                    {
                        _webSite.Dispose();
                        _webSite = null;
                    }
                }
                catch (Exception)
                {
                }
            }
            base.Dispose(fromUser);
        }//~ Dispose
        #region Inner Classes

        /// <summary>
        /// Inner class that maintains the list of default documents.
        /// </summary>
        /// <remarks>
        /// This version maintains the list, and mimics a ValueList to the outside (not inherited since it's not a value 
        /// list we're mimicking, but there's no good enough interface type to implement). The 
        /// functionality provided to get the docuemnt list string is internal, and further the class 
        /// is maintained with the parent, so that DefaultDocuments works as advertised.
        /// </remarks>
        public sealed class DefaultDocumentCollection : CollectionBase<string>
        {
            private bool _bChanged;

            /// <summary>
            /// Split keeps empty items, so "" becomes one empty entry and "a,,b" keeps its blank
            /// middle item.
            /// </summary>
            internal DefaultDocumentCollection(string documentList)
            {
                string[] arrDocs = documentList.Split(',');
                InnerList.AddRange(arrDocs);
            }

            internal bool Changed
            {
                get { return _bChanged; }
            }

            /// <summary>
            /// Any insert, set, remove or clear marks the list changed; there is no reset, so the
            /// flag stays set for the life of the instance.
            /// </summary>
            protected override void OnInsertComplete(int index, string Value)
            {
                _bChanged = true;
                base.OnInsertComplete(index, Value);
            }

            protected override void OnClearComplete()
            {
                _bChanged = true;
                base.OnClearComplete();
            }

            protected override void OnRemoveComplete(int index, string value)
            {
                _bChanged = true;
                base.OnRemoveComplete(index, value);
            }

            protected override void OnSetComplete(int index, string oldValue, string newValue)
            {
                _bChanged = true;
                base.OnSetComplete(index, oldValue, newValue);
            }

            internal string GetDocumentListString()
            {
                string str = "";
                // An empty list gives "", which SetDefaultDocuments turns into clearing the
                // property.
                if (null != base.InnerList && base.InnerList.Count > 0)
                {
                    str = string.Join(",", InnerList.ToArray());
                }
                return str;
            }
        }

        #endregion

    }
}
