/*
 * Declares which client type and which processes a trigger or condition class applies to; a class
 * may carry several, one per client type.
 */
using System;
using System.Linq;

namespace Elvetix.Core.ProcessAutomation {
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Field, Inherited = true, AllowMultiple = true)]
    public class SupportsClientProcessAttribute : Attribute {

        public SupportsClientProcessAttribute(ZenneRixClientType clientType, string processes) {
            this.ClientType = clientType;
            this.Processes = processes;
        }

        public ZenneRixClientType ClientType { get; set; }

        public string Processes { get; set; }

        /// <summary>
        /// Splits on commas without trimming, so "Receive, Sort" yields " Sort" with a leading
        /// space; empty text gives null.
        /// </summary>
        public string[] ProcessNames {
            get {
                if (string.IsNullOrEmpty(this.Processes)) return null;
                return this.Processes.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
            }
        }

        public bool SupportsProcess(ZenneRixClientType clientType, string processName) {
            if (this.ClientType != clientType) return false;

            // The wildcard "*" matches every process name, and other names are compared ignoring
            // case.
            if (this.ProcessNames.Contains("*") || this.ProcessNames.Contains(processName, StringComparer.OrdinalIgnoreCase)) {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Includes inherited attributes and returns null, not an empty array, when there are none.
        /// </summary>
        public static SupportsClientProcessAttribute[] Get(Type type) {
            var attributes = (SupportsClientProcessAttribute[])type.GetCustomAttributes(typeof(SupportsClientProcessAttribute), true);
            if (attributes != null && attributes.Length > 0) {
                return attributes;
            }
            return null;
        }
    }
}
