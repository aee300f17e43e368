/*
 * Names a trigger class; GetAttribute returns the first one found, searching inherited attributes,
 * or null when the type has none.
 */
using System;

namespace Elvetix.Core.ProcessAutomation.Triggers {
    public class TriggerAttribute : Attribute {

        public TriggerAttribute(string name) {
            this.Name = name;
        }

        public string Name { get; set; }

        public string Icon { get; set; }

        public static TriggerAttribute GetAttribute(Type type) {
            var attributes = (TriggerAttribute[])type.GetCustomAttributes(typeof(TriggerAttribute), true);
            if (attributes != null && attributes.Length > 0) return attributes[0];
            return null;
        }
    }
}
