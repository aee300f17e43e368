#region Using Directives
using System.Configuration;
using System.IO;
using System.Reflection;
#endregion

namespace Elvetix.Core.Configuration.Providers
{
    /// <summary>
    /// Settings provider for the service. It reads and writes the appSettings section of the
    /// assembly's own exe configuration through ConfigurationManager.
    /// </summary>
    public class ZenneRixServiceAppSettingsProvider : SettingsProvider
    {
        public const string CONTEXT_APPASSEMBLY = "AppAssembly";

        public override void Initialize(string name, System.Collections.Specialized.NameValueCollection config)
        {
            base.Initialize(this.GetType().Name, config);
        }

        public override string ApplicationName
        {
            get { return Assembly.GetEntryAssembly().GetName().Name; }
            set { }
        }

        //Method used by .net framework to retrieve the settings.
        public override SettingsPropertyValueCollection GetPropertyValues(SettingsContext context, SettingsPropertyCollection collection)
        {
            // Requires an Assembly under "AppAssembly" in the context. Unlike the client provider
            // there is no entry-assembly fallback, so a missing entry fails on .Location.
            Assembly assembly = context[CONTEXT_APPASSEMBLY] as Assembly;
            string assemblyConfigPath = assembly.Location + ".config";

            // Any configSource files referenced by the config are created empty first, so opening
            // the configuration finds them. An empty path means the section is inline.
            string appSettingsPath = AppSettingsHelper.GetAppSettingsConfigSource(assemblyConfigPath);
            if (!string.IsNullOrEmpty(appSettingsPath) && !File.Exists(appSettingsPath))
            {
                // Make sure an empty appSettings file exists so the default location can be used to store data.
                AppSettingsHelper.CreateEmptyAppSettingFile(appSettingsPath);
            }

            string connStringsPath = AppSettingsHelper.GetConnStringsConfigSource(assemblyConfigPath);
            if (!string.IsNullOrEmpty(connStringsPath) && !File.Exists(connStringsPath))
            {
                // Make sure an empty connection strings file exists so the default location can be used to store data.
                AppSettingsHelper.CreateEmptyConnectionStringFile(connStringsPath);
            }

            // OpenExeConfiguration takes the exe path and adds ".config" itself.
            var configFile = ConfigurationManager.OpenExeConfiguration(assembly.Location);

            var returnValue = new SettingsPropertyValueCollection();

            foreach (SettingsProperty prop in collection)
            {
                // This changes the shared SettingsProperty, so the setting is read as int from
                // then on.
                if (prop.PropertyType.IsEnum)
                {
                    //Don't want to serialize enum -- convert to int
                    prop.PropertyType = typeof(int);
                }

                var propVal = new SettingsPropertyValue(prop);

                //
                // Check to see if AppSettings (in the application configuration file) has a setting for this
                //
                var appConfig = configFile.AppSettings;
                // The indexer returns null for an absent key, which leaves the default value in
                // effect.
                var setting = appConfig.Settings[prop.Name];
                object convertedValue;

                if (setting != null && ValueConverter.TryConvert(prop.PropertyType, setting.Value, out convertedValue))
                {
                    propVal.PropertyValue = convertedValue;
                }

                propVal.IsDirty = false;
                returnValue.Add(propVal);
            }

            return returnValue;
        }

        //Writes the settings back to App.Config file
        public override void SetPropertyValues(SettingsContext context, SettingsPropertyValueCollection collection)
        {
            // The same "AppAssembly" context entry is required here.
            var assemblyConfigPath = (context[CONTEXT_APPASSEMBLY] as Assembly).Location;
            var configFile = ConfigurationManager.OpenExeConfiguration(assemblyConfigPath);
            string appSettingsPath = AppSettingsHelper.GetAppSettingsConfigSource(configFile.FilePath);
            bool isAppSettingsSourceExtended = !string.IsNullOrEmpty(appSettingsPath) && File.Exists(appSettingsPath);

            foreach (SettingsPropertyValue propVal in collection)
            {
                var setting = configFile.AppSettings.Settings[propVal.Property.Name];
                var storedValue = (string)propVal.SerializedValue;
                // Defaults are stored as their raw default string. Other values go in as the
                // serialized string, and enums are not converted to int here.
                if (propVal.UsingDefaultValue)
                {
                    // Fixes a problem with using an individual user default value
                    // that hasn't yet been written to file. 
                    storedValue = (string)propVal.Property.DefaultValue;
                }

                // Keys missing from the file are added rather than skipped.
                if (setting == null)
                {
                    configFile.AppSettings.Settings.Add(propVal.Property.Name, storedValue);
                }
                else
                {
                    setting.Value = storedValue;
                }
            }

            // Modified writes only what changed. Sections held in configSource files are written
            // to those files.
            configFile.Save(ConfigurationSaveMode.Modified);
        }
    }
}
