/*
 * Holds a custom recipient view's query and a list of named string values to test it with. Both
 * types are marked for DataContract serialization and for the object serializer.
 */
using Elvetix.Core.ConfigurationSets;
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Elvetix.Core.ConfigurationSets.DesktopCustomRecipientView
{
    [DataContract]
    [Elvetix.Core.ObjectSerializer.SerializableObject(Version = 1)]
    public class CustomRecipientViewConfiguration
    {
        /// <summary>
        /// Starts TestParameters as an empty list so callers can add to it; the private setter
        /// keeps outside code from replacing the list.
        /// </summary>
        public CustomRecipientViewConfiguration()
        {
            this.TestParameters = new List<QueryInputParameter>();
        }

        [DataMember]
        [Elvetix.Core.ObjectSerializer.SerializableProperty]
        public string Query { get; set; }

        [DataMember]
        [Elvetix.Core.ObjectSerializer.SerializableProperty]
        public List<QueryInputParameter> TestParameters { get; private set; }
    }

    /// <summary>
    /// A different type from Intra.Core.ConfigurationSets.QueryInputParameter. Its members carry the
    /// DataMember attribute.
    /// </summary>
    [DataContract]
    [Elvetix.Core.ObjectSerializer.SerializableObject(Version = 1)]
    public class QueryInputParameter
    {
        [DataMember]
        public string ParameterName { get; set; }

        [DataMember]
        public string ParameterValue { get; set; }
    }
}
