/*
 * Holds a list of integer var ids as a serializable configuration set; the list starts empty and
 * can be filled in place but not replaced from outside.
 */
using Elvetix.Core.ConfigurationSets;
using Elvetix.Core.ObjectSerializer;
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Elvetix.Core.ConfigurationSets.ItemVarSets
{
    [DataContract]
    [SerializableObject(Version = 1)]
    public class ItemVarSetConfiguration
    {
        [DataMember]
        [SerializableProperty]
        public List<int> Vars { get; private set; } = new List<int>();
    }
}
