using System.Data;
using System.Runtime.Serialization;
using Elvetix.Contracts.Data.License;
using Elvetix.Core.Configuration.Settings;
using Elvetix.Core.Vars;

namespace Elvetix.Contracts.Data.DesktopClient
{
    /// <summary>
    /// What GetDesktopClientData returns: the parts of the session data named by the
    /// ElriNorDataParts asked for; parts not asked for stay null. Sent as XML by
    /// DataContractSerializer, which carries the DataSets with their schema.
    /// </summary>
    [DataContract]
    public class ElriNorData
    {
        [DataMember]
        public ZenneRixServerInformation ServerInfo { get; set; }

        /// <summary>
        /// Client_Setting, Client_Value, Setting_VarId and ProfileID per client setting.
        /// </summary>
        [DataMember]
        public DataSet ClientConfig { get; set; }

        /// <summary>
        /// Profile_Setting, Profile_Value and ProfileID per profile setting.
        /// </summary>
        [DataMember]
        public DataSet ProfileConfig { get; set; }

        [DataMember]
        public LicenseInfo LicenseAuthInfo { get; set; }

        [DataMember]
        public CustomVersion CustomVersion { get; set; }

        [DataMember]
        public ElvetixVarDescriptionCollection ItemVars { get; set; }

        [DataMember]
        public ElvetixVarDescriptionCollection HistoryVars { get; set; }

        [DataMember]
        public ElvetixVarDescriptionCollection RecipVars { get; set; }

        [DataMember]
        public ValueListDescription[] ValueLists { get; set; }

        [DataMember]
        public DataSet ValueListValues { get; set; }

        [DataMember]
        public DataSet HistoryVarValues { get; set; }

        [DataMember]
        public DataSet Statuses { get; set; }

        [DataMember]
        public DataSet Recipients { get; set; }

        [DataMember]
        public DataSet CarrierList { get; set; }

        [DataMember]
        public DataSet LabelNames { get; set; }

        [DataMember]
        public DataSet AdvancedRelationships { get; set; }

        [DataMember]
        public DataSet ScreenLayoutNames { get; set; }

        /// <summary>
        /// One row per report, with its ReportArea.
        /// </summary>
        [DataMember]
        public DataSet ReportNames { get; set; }
    }
}
