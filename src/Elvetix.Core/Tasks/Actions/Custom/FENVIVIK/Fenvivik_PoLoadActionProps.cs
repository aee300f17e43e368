/*
 * Holds the settings for an action that loads purchase order data: a service address, credentials,
 * a date range and a day limit. Each setting is a serialized data member and a task property under
 * the key shown.
 */
using System;
using System.Runtime.Serialization;
using Elvetix.Core.Configuration;
using Elvetix.Core.Tasks.Converters;
using Newtonsoft.Json;

namespace Elvetix.Core.Tasks.Actions.Custom.FENVIVIK
{
    /// <summary>
    /// Offered only when the custom version setting is FENVIVIK.
    /// </summary>
    [Serializable]
    [DataContract]
    [ZenneRixTaskAction("FENVIVIK_PoLoad", "FENVIVIK PO Load",
        GroupName = "FENVIVIK",
        CustomVersion = Configuration.Settings.CustomVersion.FENVIVIK)]
    public class Fenvivik_PoLoadActionProps : TaskActionPropertiesBase
    {
        /// <summary>
        /// Required is set on every property of this class, including MaxNumDays, which also has a
        /// default.
        /// </summary>
        [DataMember]
        [TaskProperty("ServiceUrl", Required = true)]
        public string ServiceUrl { get; set; }

        [DataMember]
        [TaskProperty("Username", Required = true)]
        public string Username { get; set; }

        [DataMember]
        [TaskProperty("Password", Required = true)]
        public string Password { get; set; }

        /// <summary>
        /// Both range bounds are kept as strings rather than DateTime values, and each default is a
        /// template expression rather than a fixed date.
        /// </summary>
        [DataMember]
        [SupportsTemplates]
        [TaskProperty("FromDateTime", Required = true, DefaultValue = "{{Max LastSuccessfulStartDateLocal \"2014/01/01\"}}")]
        public string FromDateTime { get; set; }

        [DataMember]
        [SupportsTemplates]
        [TaskProperty("ToDateTime", Required = true, DefaultValue = "{{TaskStartDateLocal}}")]
        public string ToDateTime { get; set; }

        /// <summary>
        /// Sets how many days one run may cover; the default is 14.
        /// </summary>
        [DataMember]
        [TaskProperty("MaxNumDays", Required = true, DefaultValue = 14)]
        public int MaxNumDays { get; set; }

        public override string ToString()
        {
            // Only ServiceUrl appears in the text; a null ServiceUrl leaves just the prefix,
            // because string concatenation treats null as empty.
            return "Load Purchase Order Data from: " + ServiceUrl;
        }
    }
}
