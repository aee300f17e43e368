// Finds the string table of an assembly (the RTemplate.resx it embeds) and the cultures it has strings for.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;

namespace Elvetix.Resources.Core
{
    public static class ResourceHelper
    {
        private const string TemplateResource = "RTemplate.resources";

        public static ResourceValuesContext CreateResourceContext(Assembly assembly, CultureInfo culture)
        {
            string name = assembly.GetManifestResourceNames().FirstOrDefault(n => n.EndsWith(TemplateResource, StringComparison.OrdinalIgnoreCase));
            ResourceManager manager = name == null ? null : new ResourceManager(name.Substring(0, name.Length - ".resources".Length), assembly);
            return new ResourceValuesContext(manager, culture);
        }

        /// <summary>
        /// The neutral culture of the assembly's strings ("en" unless the assembly names another) and
        /// every culture with a satellite assembly in a folder beside it.
        /// </summary>
        public static IEnumerable<LocalResourceInfo> GetAvailableResourceInfo(Assembly assembly)
        {
            var neutral = assembly.GetCustomAttribute<NeutralResourcesLanguageAttribute>();
            var names = new List<string> { neutral != null ? neutral.CultureName : "en" };

            string folder = Path.GetDirectoryName(assembly.Location);
            string satellite = assembly.GetName().Name + ".resources.dll";
            if (!string.IsNullOrEmpty(folder) && Directory.Exists(folder))
            {
                foreach (string dir in Directory.GetDirectories(folder))
                {
                    string cultureName = Path.GetFileName(dir);
                    if (File.Exists(Path.Combine(dir, satellite)) && !names.Contains(cultureName, StringComparer.OrdinalIgnoreCase))
                        names.Add(cultureName);
                }
            }
            return names.Select(n => new LocalResourceInfo(n)).ToList();
        }
    }
}
