/*
 * Stores application settings for a client program in an appSettings.config file under the
 * application's settings directory, which is chosen from the entry assembly or the "AppAssembly"
 * context entry. GetPropertyValues creates the directory and an empty file if needed, then reads
 * each setting's node from that XML and converts it to the property type. SetPropertyValues loads
 * the same file, writes every value as a string, and saves it. SetPropertyValues does not create
 * the file, so a read or ApplyClickOnceAppSettings call has to have created it first. For
 * network-deployed ClickOnce installs, ApplyClickOnceAppSettings either saves a host value taken
 * from the update location or applies an XSL or ASPX override fetched next to the deployment
 * manifest.
 */
#region Using Directives
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Configuration;
using System.Deployment.Application;
using System.IO;
using System.Reflection;
using System.Xml;
using System.Text.RegularExpressions;
using System.Linq;
using NodeType = System.Xml.XmlNodeType;

#endregion

namespace Elvetix.Core.Configuration.Providers
{
    public class ZenneRixClientAppSettingsProvider : SettingsProvider
    {

        #region Constants

        private const string APPSETTINGS_FILENAME = "appSettings.config";
        private const string GLOBAL_APPSETTING_NAME = @"GlobalConfigMerge.xsl";
        private const string GLOBAL_APPSETTINGS_ASPX = @"AppSettings.aspx";
        private const string CLICKONCE_DESKTOPSERVICE_DEPLOYMENT_PATTERN = @"^https?://(?<host>.+?/(.+?/)*)apps/((DesktopClient)|(ManagementConsole))/.+\.application";

        #endregion

        /// <summary>
        /// The name passed in is ignored and the provider registers under its own type name.
        /// </summary>
        public override void Initialize(string name, NameValueCollection config)
        {
            base.Initialize(this.GetType().Name, config);
        }

        /// <summary>
        /// The name always comes from the entry assembly; assignments are discarded.
        /// </summary>
        public override string ApplicationName
        {
            get { return Assembly.GetEntryAssembly().GetName().Name; }
            set { }
        }

        internal static string GetAppSettingsFilepath(Assembly appAssembly)
        {
            return Path.Combine(AppDataPathHelper.GetApplicationSettingsDirectory(appAssembly), APPSETTINGS_FILENAME);
        }

        /// <summary>
        /// Returns true when the update location matches the desktop pattern, or when one of the
        /// overrides was applied. It returns false when the app is not network-deployed, when there
        /// is no update location, or when neither override applied.
        /// </summary>
        public bool ApplyClickOnceAppSettings(SettingsContext context, string[] validSettingNames)
        {
            if (ApplicationDeployment.IsNetworkDeployed)
            {
                // Creating the file first means both the host save and the transforms below have a
                // document to write into.
                string appSettingPath = CreateAppSettingsFile(GetAppAssembly(context));

                Uri oURI = ApplicationDeployment.CurrentDeployment.UpdateLocation;

                // null would happen in the case of local debugging.
                if (oURI != null)
                {
                    // The host group captures everything after the scheme up to and including the
                    // slash before "apps/", for example "server/base/" from a DesktopClient or
                    // ManagementConsole manifest path.
                    Regex regex = new Regex(CLICKONCE_DESKTOPSERVICE_DEPLOYMENT_PATTERN, RegexOptions.IgnoreCase);

                    Match match = regex.Match(oURI.ToString());
                    if (match.Success)
                    {
                        string hostBaseUrl = match.Groups["host"].Value;
                        // SingleOrDefault throws InvalidOperationException if more than one valid
                        // name equals "host" ignoring case; with no such name, nothing is saved.
                        string hostSettingName = validSettingNames.SingleOrDefault(s => s.Equals("host", StringComparison.OrdinalIgnoreCase));
                        if (hostSettingName != null)
                        {
                            AppSettingsHelper.SaveAppSettings(appSettingPath,
                                new Dictionary<string, string> { { hostSettingName, hostBaseUrl } });
                        }

                        // A matching update location returns true even when no host setting was
                        // saved, and the XSL and ASPX overrides are then skipped.
                        return true;
                    }

                    // The XSL file is looked up in the same folder as the deployment manifest; the
                    // ASPX page is tried only if the transform reports no override.
                    Uri xslPath = GetPath(oURI, GLOBAL_APPSETTING_NAME);
                    bool hasOverrideXSLT = AppSettingsHelper.TransformConfigFile(appSettingPath, xslPath.ToString());

                    if (!hasOverrideXSLT)
                    {
                        xslPath = GetPath(oURI, GLOBAL_APPSETTINGS_ASPX);
                        hasOverrideXSLT = AppSettingsHelper.ApplyClickOnceAppSettingsFromAspx(appSettingPath, xslPath.ToString(), validSettingNames);
                    }

                    return hasOverrideXSLT;
                }
            }

            return false;
        }

        /// <summary>
        /// Keeps the scheme, host and port, drops the query, and replaces the last path segment
        /// with fileName. For example, segments "/", "a/", "b/", "App.application" join to "/a/b/",
        /// giving "/a/b/GlobalConfigMerge.xsl".
        /// </summary>
        private static Uri GetPath(Uri oURI, string fileName)
        {
            UriBuilder builder = new UriBuilder(oURI.Scheme, oURI.Host, oURI.Port);

            string path = "";
            // With only the root segment, path stays empty and the result is the file name at the
            // root.
            if (oURI.Segments.Length > 1)
            {
                // Exclude the last segment, which names the deployment file
                path = String.Join("", oURI.Segments, 0, oURI.Segments.Length - 1);
            }

            if (!String.IsNullOrEmpty(fileName))
            {
                path += fileName;
            }

            builder.Path = path;

            return builder.Uri;
        }

        /// <summary>
        /// Creates the directory and an empty settings file only when the file is missing, so
        /// existing values are never overwritten; the path is returned either way.
        /// </summary>
        private static string CreateAppSettingsFile(Assembly appAssembly)
        {
            string appSettingsPath = GetAppSettingsFilepath(appAssembly);

            if (!File.Exists(appSettingsPath))
            {
                CreateApplicationSettingsDirectory(Path.GetDirectoryName(appSettingsPath));
                AppSettingsHelper.CreateEmptyAppSettingFile(appSettingsPath);
            }

            return appSettingsPath;
        }

        public override SettingsPropertyValueCollection GetPropertyValues(SettingsContext context, SettingsPropertyCollection collection)
        {
            // Create a new collection for those settings requested
            SettingsPropertyValueCollection values = new SettingsPropertyValueCollection();
            Assembly appAssembly = GetAppAssembly(context);

            // Create the application settings directory, if it doesn't already exist:
            string appSettingsPath = CreateAppSettingsFile(appAssembly);

            XmlDocument doc = null;

            doc = new XmlDocument();
            doc.Load(appSettingsPath);

            List<string> keysInPrivate = new List<string>(collection.Count);
            foreach (SettingsProperty setting in collection)
            {
                // The property type is changed on the shared SettingsProperty itself, so later
                // code sees an enum setting as an int, which matches the integer text
                // SetPropertyValues writes.
                if (setting.PropertyType.IsEnum)
                {
                    //Don't want to serialize enum -- convert to int
                    setting.PropertyType = typeof(int);
                }

                SettingsPropertyValue value =
                    new SettingsPropertyValue(setting);

                //
                // Double check to see if setting is in AppSettings section.
                //
                XmlNode appSettingsNode = AppSettingsHelper.GetAppSettingValueNode(doc, value.Property.Name);
                if (appSettingsNode != null)
                {
                    string storedValue = appSettingsNode.Value;
                    object convertedValue;

                    // When no node is found or the conversion fails, PropertyValue is left unset
                    // and the SettingsPropertyValue falls back to the property's default.
                    if (ValueConverter.TryConvert(setting.PropertyType, storedValue, out convertedValue))
                    {
                        value.PropertyValue = convertedValue;
                    }
                }

                // Assigning PropertyValue marks the value dirty, so the flag is reset to make
                // freshly loaded values read as unchanged.
                value.IsDirty = false;
                values.Add(value);

                keysInPrivate.Add(setting.Name);
            }

            return values;
        }

        public override void SetPropertyValues(SettingsContext context, SettingsPropertyValueCollection collection)
        {
            String appSettingsPath = GetAppSettingsFilepath(GetAppAssembly(context));

            //
            // AppSettings are stored in the <appSetting> section.
            //
            XmlDocument doc = new XmlDocument();
            // XmlDocument.Load throws if the file is missing, so this relies on an earlier
            // GetPropertyValues or ApplyClickOnceAppSettings having created it.
            doc.Load(appSettingsPath);

            foreach (SettingsPropertyValue value in collection)
            {
                string serialized = (String)value.SerializedValue;
                // A value that still uses its default writes the property's default text, so the
                // default is stored in the file.
                if (value.UsingDefaultValue)
                {
                    //This fixes a problem with using an individual user default value
                    //that hasn't yet been written to file. 
                    serialized = (String)value.Property.DefaultValue;
                }
                else if (value.Property.PropertyType.IsEnum || value.Property.PropertyType.Equals(typeof(int)))
                {
                    // Enum and int settings are written as plain integers, for example an enum
                    // member equal to 2 becomes "2", which matches the int type GetPropertyValues
                    // reads back.
                    serialized = Convert.ToInt32(value.PropertyValue).ToString();
                }

                AppSettingsHelper.SetAppSettingValue(doc, value.Name, serialized);
            }

            doc.Save(appSettingsPath);
        }

        /// <summary>
        /// Uses the assembly passed in the context under "AppAssembly" when present, otherwise the
        /// entry assembly, so both the file location and the settings belong to that assembly.
        /// </summary>
        private static Assembly GetAppAssembly(SettingsContext context)
        {
            Assembly appAssembly = context["AppAssembly"] as Assembly;
            if (appAssembly == null)
            {
                appAssembly = Assembly.GetEntryAssembly();
            }

            return appAssembly;
        }

        /// <summary>
        /// Only runs when the directory is new, so the install info file is written once, at
        /// creation.
        /// </summary>
        private static void CreateApplicationSettingsDirectory(string directory)
        {
            if (!Directory.Exists(directory))
            {
                //
                // We create an empty directory if it doesn't exist for future usage.
                //
                Directory.CreateDirectory(directory);
                string startupDir = System.Windows.Forms.Application.StartupPath;
                // The install path is recorded only when the settings directory is somewhere other
                // than the startup folder; the comparison ignores case.
                if (!string.Equals(directory, startupDir, StringComparison.OrdinalIgnoreCase))
                {
                    File.WriteAllText(Path.Combine(directory, "AppInstallInfo.ini"),
                "InstallPath=" + startupDir);
                }
            }
        }
    }
}
