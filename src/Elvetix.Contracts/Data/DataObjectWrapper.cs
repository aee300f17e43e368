/*
 * Generic envelope that carries a payload of type T with its row state, an optional ID and an
 * enabled flag, marked for both data-contract and binary serialization.
 */
using System;
using System.Data;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data
{
    [Serializable]
    [DataContract]
    public class DataObjectWrapper<T>
    {
        [DataMember]
        public DataRowState RowState { get; set; }

        [DataMember]
        public T Data { get; set; }

        [DataMember]
        public int? ID { get; set; }

        [DataMember]
        public bool Enabled { get; set; }
    }
}
