using System.Runtime.Serialization;
using System.Data;

namespace Elvetix.Contracts.Data.Asset
{
    /// <summary>
    /// The constructor assigns nothing, so ManifestId and both DataSets stay null unless set or
    /// received.
    /// </summary>
    [DataContract]
    public class AfterManifestSubmitInputData
    {
        public AfterManifestSubmitInputData()
        { }

        /// <summary>
        /// Gets the Manifest ID of the newly created manifest.
        /// </summary>
        [DataMember]
        public string ManifestId { get; set; }

        /// <summary>
        /// Returns a DataSet where the table for the updated asset item records are stored.
        /// Each row will have an item for all the callersupplied vars in case an AfterUpdateItem process was called.
        /// </summary>
        [DataMember]
        public DataSet UpdatedItemVars { get; set; }
        /// <summary>
        /// Returns a DataSet where the table for the updated asset history records are stored.
        /// Each row will have an item for all the callersupplied vars in case an AfterUpdateItem process was called.
        /// </summary>
        [DataMember]
        public DataSet UpdatedHistoryVars { get; set; }

    }

    /// <summary>
    /// Has no data members, so it serializes as an empty contract.
    /// </summary>
    [DataContract]
    public class AfterManifestSubmitReturnData
    {
        public AfterManifestSubmitReturnData()
        { }
    }

}
