using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.DatabaseObjects
{
    /// <summary>
    /// One client setting: its key, its value and, for a per-variable setting, the variable id.
    /// </summary>
    [DataContract]
    public class ClientConfigRecord
    {
        [DataMember]
        public string Key { get; set; }

        [DataMember]
        public string Value { get; set; }

        [DataMember]
        public int? VarId { get; set; }
    }
}
