using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Flags
{
    /// <summary>
    /// An alert on an item (RefId is the item id) or on a recipient (RefId is the EmpID). The
    /// DataColumn names are those of the server's Flags table, so a row from GetFlags reads into a
    /// record with DataColumnAttribute.SetObject.
    /// </summary>
    [Serializable]
    [DataContract]
    public class FlagRecord
    {
        [DataMember]
        [DataColumn("ID")]
        public int Id { get; set; }

        [DataMember]
        [DataColumn("FlagType")]
        public FlagType FlagType { get; set; }

        [DataMember]
        [DataColumn("FlagRefID")]
        public string RefId { get; set; }

        [DataMember]
        [DataColumn("FlagDescription")]
        public string Description { get; set; }

        [DataMember]
        [DataColumn("FlagActive")]
        public bool IsActive { get; set; }

        [DataMember]
        [DataColumn("FlagAdder")]
        public string Owner { get; set; }

        [DataMember]
        [DataColumn("FlagStartDate")]
        public DateTime StartDate { get; set; }

        [DataMember]
        [DataColumn("FlagEndDate")]
        public DateTime EndDate { get; set; }

        /// <summary>
        /// True until the server has stored the flag and given it an id.
        /// </summary>
        public bool IsNewFlag
        {
            get { return Id <= 0; }
        }

        /// <summary>
        /// Active and now within StartDate to EndDate.
        /// </summary>
        public bool IsCurrent
        {
            get
            {
                DateTime now = DateTime.Now;
                return IsActive && StartDate <= now && now <= EndDate;
            }
        }
    }
}
