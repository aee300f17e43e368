using System;
using System.Collections.Generic;
using System.DirectoryServices;
using System.Text.RegularExpressions;
using System.Net;
using TalriTia.Core;
using TalriTia.Windows.DirectoryServices;

namespace TalriTia.Windows.Web.IIS
{

    public class WebSite : DirectoryEntryWrapper
    {

        #region Constants

        private const string WEBSERVER_KEYTYPE = "IIsWebServer";
        #endregion

        #region Fields

        private List<VirtualDirectory> _lsVDirs;
        #endregion

        #region Constructors

        internal WebSite(DirectoryEntry entry) : base(entry) { }


        /// <summary>
        /// Create a reference to the webSite with the ID number = 1
        /// </summary>
        /// <remarks>
        /// Site #1 always exists.
        /// </remarks>
        public WebSite() : this(1) { }


        public WebSite(uint siteID) : this(GetEntryPath(siteID))
        {
        }

        internal WebSite(string metabasePath) : base(metabasePath)
        {
            string schemaClass = KeyType;
            // Checking the schema class stops paths such as .../ROOT or the W3SVC service node
            // from being wrapped as a site.
            if(null == schemaClass || !schemaClass.Equals(WEBSERVER_KEYTYPE, StringComparison.InvariantCultureIgnoreCase))
                throw new ArgumentException("Not a valid IIS website metabase path", nameof(metabasePath));
        }


        internal static string GetEntryPath(uint siteID)
        {
            // Note: localhost may have to be virtual ip of web server
            // http://support.microsoft.com/kb/317028
            String iisServer = "localhost";

            return string.Format("IIS://{0}/W3SVC/{1}", iisServer, siteID);
        }
        #endregion

        #region Static Methods


        public static WebSite FromSiteName(string siteName)
        {
            foreach (WebSite webSite in GetAllWebSites())
            {
                // Throws if a site has no ServerComment, since the cast leaves it null. Returns
                // the first match, ignoring case.
                if (webSite.ServerComment.Equals(siteName, StringComparison.InvariantCultureIgnoreCase))
                    return webSite;
            }
            return null;
        }

        public static uint GetSiteID(string metabasePath)
        {
            string pattern = @"^IIS://.+?/W3SVC/(?<siteid>\d+)";
            Match m = Regex.Match(metabasePath, pattern, RegexOptions.IgnoreCase);
            if (m.Success)
            {
                // \d+ allows digits that overflow uint, and Convert.ToUInt32 then throws
                // OverflowException.
                return Convert.ToUInt32(m.Groups["siteid"].Value);
            }
            pattern = @"^/LM/W3SVC/(?<siteid>\d+)";
            m = Regex.Match(metabasePath, pattern, RegexOptions.IgnoreCase);
            if (m.Success)
            {
                return Convert.ToUInt32(m.Groups["siteid"].Value);
            }
            return 0;
        }


        public static WebSite DefaultWebSite
        {
            get { return new WebSite(); }

        }



        /// <summary  />
        public static WebSite FromLocalMachineMetabasePath(string localMachineMetabasePath)
        {
            Guard.ArgumentNotNull(localMachineMetabasePath, nameof(localMachineMetabasePath));

            return new WebSite(ToIISMetabasePath(localMachineMetabasePath));
        }

        /// <summary />
        /// <param name="localMachineMetabasePath">
        /// A three section path of the form: /LM/W3SVC/ID
        /// </param>
        /// <returns>
        /// The metabase path pointing to the root of a web site entry.
        /// </returns>
        /// <remarks>
        /// The incoming format of this path is the format in which it is stored and displayed 
        /// within the IIS manager tool. The issue with the path is that if it is accessed by using 
        /// the DirectoryEntry object, the path access format must be changed to something like: 
        /// IIS://localhost/w3svc/{WEB SITE ID}/ROOT
        /// </remarks>
        public static string ToIISMetabasePath(string localMachineMetabasePath)
        {
            string[] sections = localMachineMetabasePath.Split(new char[] { '/' }, StringSplitOptions.RemoveEmptyEntries);

            if (sections.Length != 3 && sections.Length != 4)
            {
                throw new ArgumentException("The path must contain three sections.", nameof(localMachineMetabasePath));
            }

            string iisMetaData = "IIS://";

            // LM stands for local machine
            if (sections[0].Equals("LM"))
            {
                iisMetaData += "localhost";
            }
            iisMetaData += "/" + sections[1];
            iisMetaData += "/" + sections[2];

            return iisMetaData;
        }

        public static string ToIISMetabasePathRoot(string localMachineMetabasePath)
        {
            return ToIISMetabasePath(localMachineMetabasePath) + "/ROOT";
        } 
        #endregion

        #region Instance Properties

        #region DirectoryEntry Properties
        /// <summary>
        /// Returns a string identifying the location of the metabase 
        /// file that corresponds to the server settings. 
        /// The path is in the form of:
        /// 
        /// <c>IIS://LocalHost/W3SVC/[SiteID]/Root</c>
        /// </summary>
        public string MetabasePath
        {
            get
            {
                return Entry.Path;
            }
        }
        
        public string MetabasePathVDirRoot
        {
            get
            {
                // Trim removes only slashes at the ends; the result ends in "/ROOT/".
                return MetabasePath.Trim('/') + "/ROOT/";
            }
        }


        /// <summary />
        /// <remarks>
        /// String value that specifies the friendly name description of the Web site.
        /// </remarks>
        public string ServerComment
        {
            get { return (string)GetPropertyValue("ServerComment"); }
        }
        
        /// <summary>
        /// Returns the site ID name for the current site.
        /// </summary>
        public uint Id
        {
            // The site entry's name is its numeric ID; a non-numeric name throws.
            get { return Convert.ToUInt32(Entry.Name); }
        }

        /// <summary />
        /// <remarks>
        /// Returns the TCP port taken from the server bindings of this Web site, 
        /// which are in the form ipAddress:tcpPort:hostHeaderName. Returns -1 if none is found.
        /// </remarks>
        public int Port
        {
            get
            {
                // Takes the first port found in the bindings text, for example ":8080:" in
                // ":8080:host" gives 8080. Returns -1 when no ":digits:" appears.
                Match m = Regex.Match((string)GetPropertyValue("ServerBindings"), @".*?\:(?<port>\d+)\:.*?", RegexOptions.Singleline);
                if (!m.Success)
                    return -1;
                return Convert.ToInt32(m.Groups["port"].Value);
            }
        }

        /// <summary>
        /// Gets or sets the time period in seconds before a client connection times out.
        /// </summary>
        public int ConnectionTimeout
        {
            get { return Convert.ToInt32(GetPropertyValue("ConnectionTimeout")); }
            set { SetPropertyValue("ConnectionTimeout", value); }
        }

        /// <summary>
        /// Returns true if HTTP keep-alives are enabled. Otherwise false
        /// </summary>
        public bool HTTPKeepAlivesEnabled
        {
            get { return Convert.ToBoolean(GetPropertyValue("AllowKeepAlive")); }
            set { SetPropertyValue("AllowKeepAlive", value); }
        }

        /// <summary />
        /// <remarks>
        /// Gets or sets the directory containing IIS log files. The default location 
        /// is the %systemroot%/System32/Inetsrv/Server directory.
        /// </remarks>
        public string LogFileDirectory
        {
            get { return (string)GetPropertyValue("LogFileDirectory"); }
            set { SetPropertyValue("LogFileDirectory", value); }
        }
        
        /// <summary />
        /// <remarks>
        /// Returns a Int32 value that indicates the state of the Web site. If the current state is not known, 
        /// Stopped is returned. 
        /// </remarks>
        public ServerState ServerState
        {
            // The direct cast to the enum requires the property to be boxed as an int; a missing
            // value throws.
            get { return (ServerState)GetPropertyValue("ServerState"); }
            set { SetPropertyValue("ServerState", (int)value); }
        }

        /// <summary>
        /// Retrieves the port number used for secure communications.
        /// </summary>
        /// <value><c>For HTTPS port 443 is the standard SSL port</c></value>
        public int SSLPort
        {
            get
            {
                // A site with no secure bindings reports -1, which GetUrlStringFormat treats as
                // "no explicit port".
                if (string.IsNullOrEmpty(GetSecureBindings()))
                    return -1;

                // Looks like there may be multiple bindings
                Match m = Regex.Match(GetSecureBindings().ToString(), @".*?\:(?<port>\d+)\:.*?", RegexOptions.Singleline);
                if (!m.Success)
                    return -1;
                return Convert.ToInt32(m.Groups["port"].Value);
            }
        }

        /// <summary />
        /// <remarks>
        /// SecureBindings if SSL (HTTPS) is enabled
        /// </remarks>
        public bool IsSSLEnabled
        {
            get { return !String.IsNullOrEmpty(GetSecureBindings()); }
        }

        private string GetSecureBindings()
        {
            return (string)GetPropertyValue("SecureBindings");
        }

        public bool DoStaticCompression
        {
            get { return (bool)Entry.Properties["DoStaticCompression"].Value; }
            set
            {
                Put("DoStaticCompression", value);
            }
        }

        #endregion

        #region Retrieve Virtual Directories

        /// <summary>
        /// Returns the virtual directory of the given name for this site
        /// </summary>
        /// <param name="vDirName">Name of the virtual directory</param>
        /// <returns>The virtual directory</returns>
        public VirtualDirectory GetVirtualDirectory(String vDirName)
        {
            // No lookup is done here; the returned object fails only when its properties are read,
            // if the directory does not exist.
            return new VirtualDirectory(Id, vDirName);
        }

        public VirtualDirectory this[string vdirName]
        {
            get { return GetVirtualDirectory(vdirName); }
        }

        /// <summary>
        /// Returns list of virtual paths on the web server for the specified site
        /// </summary>
        /// <returns>List of paths</returns>
        public List<VirtualDirectory> VirtualDirectories
        {
            get
            {
                // Cached on first use and cleared by Refresh or Dispose; directories added later
                // stay unseen until then.
                if (_lsVDirs == null)
                    _lsVDirs = VirtualDirectory.GetVirtualPaths(Id);

                return _lsVDirs;
            }

        }

        /// <summary />
        /// <remarks>
        /// A descriptive method name that describes the way in which results are returned by this method
        /// </remarks>
        public List<VirtualDirectory> GetVirtualDirectories(bool bJustUserPaths)
        {
            return VirtualDirectory.GetVirtualPaths(Id, bJustUserPaths);
        }

        private void ClearVirtualDirectoriesCache()
        {
            if(null != _lsVDirs)
            {
                // Disposes each cached directory and nulls its slot, then drops the list so
                // VirtualDirectories reloads it on next use.
                for(int i = 0; i < _lsVDirs.Count; i++)
                {
                    try
                    {
                        _lsVDirs[i].Dispose();
                        _lsVDirs[i] = null;
                    }
                    catch
                    {
                    }
                }
                _lsVDirs = null;
            }
        }

        #endregion

        #region ServerState Methods

        public void Continue()
        {
            // Continue is only valid from a paused state, so other states are ignored instead of
            // calling the provider.
            if (ServerState == ServerState.Paused || ServerState == ServerState.Pausing)
                Entry.Invoke("Continue");
        }

        public void Start()
        {
            Entry.Invoke("Start");
        }

        public void Pause()
        {
            Entry.Invoke("Pause");
        }

        public void Stop()
        {
            Entry.Invoke("Stop");
        }
        #endregion

        #endregion

        #region DirectoryEntryWrapper Protected Methods
        /// <summary />
        public override void Refresh()
        {
            base.Refresh();

            // Cached directory wrappers are released after the entry reloads, since they may
            // describe stale children.
            ClearVirtualDirectoriesCache();
        } 
        #endregion

        #region DirectoryEntryWrapper Static Methods

        public static string GetSiteName(uint siteID)
        {
            using (WebSite webSite = new WebSite(siteID))
                return webSite.Name;
        }



        /// <summary>
        /// Gets all the instances of IIS web site objects for the specified web server.
        /// </summary>
        /// <returns></returns>
        public static List<WebSite> GetAllWebSites()
        {
            // Note: localhost may have to be virtual ip of web server
            // http://support.microsoft.com/kb/317028
            string serverName = "localhost";

            string metabasePath = string.Format("IIS://{0}/W3SVC", serverName);

            // Returns null, not an empty list, when the W3SVC node is not an IIsWebService;
            // foreach callers then throw.
            DirectoryEntry entry = new DirectoryEntry(metabasePath);

            List<WebSite> lsSites = null;
            if (entry.SchemaClassName.Equals("IIsWebService"))
            {
                DirectoryEntries entries = entry.Children;
                lsSites = new List<WebSite>(2);
                foreach (DirectoryEntry e in entries)
                {
                    // Other child classes under W3SVC, such as Filters or AppPools, are skipped.
                    if (e.SchemaClassName.Equals(WEBSERVER_KEYTYPE))
                    {
                        lsSites.Add(new WebSite(e.Path));
                    }
                }
            }
            return lsSites;
        } 

        public static string GetShortSiteMetabasePath(string metabasePath)
        {
            Match m = Regex.Match(metabasePath, "(?<shortpath>IIS://(" + Dns.GetHostName() + "|localhost)/W3SVC/\\d+)/ROOT");
            if (m.Success)
            {
                return m.Groups["shortpath"].Value;
            }
            return metabasePath;
        }
        #endregion



        protected override void Dispose(bool fromUser)
        {
            try
            {
                if (fromUser)
                {
                    ClearVirtualDirectoriesCache();
                }
            }
            catch
            {
            }
            base.Dispose(fromUser);
        }

    }
}
