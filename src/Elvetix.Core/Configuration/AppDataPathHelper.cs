/*
 * Resolves the directory that holds an application's settings. A network-deployed ClickOnce app
 * gets its deployment data directory. Otherwise, if appSettings.config sits beside the assembly,
 * the assembly's own folder is used. Failing that, a folder under the user's local application
 * data is built as Company\Product {hash}, where the hash is taken from the assembly's folder path
 * so that each install location gets its own directory. AppDataDirectory is the public entry and
 * feeds the entry assembly into this chain.
 */
using System;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;

namespace Elvetix.Core.Configuration
{
    public static class AppDataPathHelper
    {
        private const string APPSETTINGS_FILENAME = "appSettings.config";

        internal static string GetApplicationSettingsDirectory(Assembly appAssembly)
        {
            return GetApplicationSettingsDirectoryInternal(appAssembly);
        }

        private static string GetApplicationSettingsDirectoryInternal(Assembly appAssembly)
        {
            string baseDirectory = "";
            // The ClickOnce check comes first, so a network-deployed app never looks for a
            // settings file beside its assembly.
            if (!IsClickOnceApp)
            {
                baseDirectory = GetAppDirectory(appAssembly);
                string settingsFilePath = Path.Combine(baseDirectory, APPSETTINGS_FILENAME);
                if (File.Exists(settingsFilePath))
                {
                    return baseDirectory;
                }
                // Reached only when no settings file sits next to the assembly. The per-instance
                // folder is then built under LocalApplicationData instead of the program folder.
                baseDirectory = GetUserSpecificDirectory();
            }
            else
            {
                return GetClickOnceDataDirectory();
            }
            // The MD5-based name is tried first. If building it throws for any reason, the SHA1
            // hex form is used. The two forms give different folder names for the same install.
            try
            {
                return GetUniqueDirectoryForInstance_Old(baseDirectory, appAssembly);
            }
            catch (Exception)
            {
                return GetUniqueDirectoryForInstance(baseDirectory, appAssembly);
            }
        }

        private static string GetClickOnceDataDirectory()
        {
            return System.Deployment.Application.ApplicationDeployment.CurrentDeployment.DataDirectory;
        }

        private static bool IsClickOnceApp { get { return System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed; } }

        private static string GetUserSpecificDirectory()
        {
            return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
        }

        private static string GetMachineProgramDirectory()
        {
            return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
        }

        private static string GetUniqueDirectoryForInstance_Old(string baseDirectory, Assembly appAssembly)
        {
            string appDirectory = GetAppDirectory(appAssembly);
            // MD5 yields 16 bytes, which is the length the Guid(byte[]) constructor requires. The
            // same folder path therefore always maps to the same GUID.
            System.Guid guid = new System.Guid(MD5.Create().ComputeHash(UTF8Encoding.UTF8.GetBytes(appDirectory)));
            var assemblyDetails = GetAssemblyDetails(appAssembly);
            // The braced suffix is appended to the product name, not added as its own path
            // segment, giving base\Company\Product {GUID}. An empty company name makes the inner
            // Path.Combine return base unchanged.
            return Path.Combine(Path.Combine(baseDirectory, assemblyDetails.CompanyName), assemblyDetails.ProductName) + " {" + guid.ToString().ToUpper() + "}";
        }

        private static string GetAppDirectory(Assembly assembly)
        {
            // Depends on Assembly.Location, so the hash changes whenever the app is run from a
            // different folder.
            return Path.GetDirectoryName(assembly.Location);
        }

        private static string GetUniqueDirectoryForInstance(string baseDirectory, Assembly appAssembly)
        {
            string appDirectory = GetAppDirectory(appAssembly);
            SHA1CryptoServiceProvider provider = new SHA1CryptoServiceProvider();
            // SHA1 yields 20 bytes. BitConverter writes them as "AB-CD-..." in uppercase, and
            // removing the dashes leaves 40 hex characters.
            string hashText = BitConverter.ToString(provider.ComputeHash(UTF8Encoding.UTF8.GetBytes(appDirectory))).Replace("-", "");
            var assemblyDetails = GetAssemblyDetails(appAssembly);
            return Path.Combine(Path.Combine(baseDirectory, assemblyDetails.CompanyName), assemblyDetails.ProductName) + " {" + hashText + "}";
        }

        private static AssemblyDetails GetAssemblyDetails(Assembly assembly)
        {
            AssemblyDetails result = new AssemblyDetails();
            // A null assembly falls back to the entry assembly.
            if (assembly == null)
                assembly = Assembly.GetEntryAssembly();

            object[] companyAttributes = assembly.GetCustomAttributes(typeof(AssemblyCompanyAttribute), false);
            // Only the first company attribute is used. A missing attribute gives an empty string,
            // never null.
            AssemblyCompanyAttribute companyAttribute = (companyAttributes != null ? companyAttributes.FirstOrDefault() : null) as AssemblyCompanyAttribute;
            result.CompanyName = companyAttribute?.Company ?? string.Empty;

            object[] productAttributes = assembly.GetCustomAttributes(typeof(AssemblyProductAttribute), false);
            AssemblyProductAttribute productAttribute = (productAttributes != null ? productAttributes.FirstOrDefault() : null) as AssemblyProductAttribute;
            result.ProductName = productAttribute?.Product ?? string.Empty;

            return result;
        }

        public static string AppDataDirectory
        {
            get
            {
                // Nothing is cached. Each read repeats the ClickOnce check and the file-existence
                // test.
                return GetApplicationSettingsDirectory(Assembly.GetEntryAssembly());
            }
        }

        private class AssemblyDetails
        {
            public string CompanyName { get; set; }
            public string ProductName { get; set; }
        }


    }
}
