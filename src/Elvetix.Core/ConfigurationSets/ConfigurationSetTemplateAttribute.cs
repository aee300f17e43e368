/*
 * Marks a class as a template for one kind of configuration set; ConfigurationSetHelper finds the
 * marked classes and groups them by ConfigType, compared case-sensitively.
 */
using System;

namespace Elvetix.Core.ConfigurationSets
{
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
    public class ConfigurationSetTemplateAttribute : Attribute
    {
        public ConfigurationSetTemplateAttribute(string configType, string name)
        {
            this.Name = name;
            this.ConfigType = configType;
        }

        public string Name { get; set; }

        public string ConfigType { get; set; }
    }
}
