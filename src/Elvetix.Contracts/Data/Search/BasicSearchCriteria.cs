/*
 * Provides basic search criteria with asset and owner fields and a recipient search mode, and
 * reports its type as Basic. The copy constructor copies the asset and owner strings, and the base
 * constructor copies the output fields. The nested enum defines four data-contract values plus
 * alias names that share those values.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Search
{
    [DataContract]
    [ObjectVersion(1, 1)]
    public class BasicSearchCriteria : SearchCriteria
    {
        public BasicSearchCriteria() { }

        /// <summary>
        /// Strings are immutable, so assigning them is enough for an independent copy.
        /// </summary>
        public BasicSearchCriteria(BasicSearchCriteria searchCriteria)
            : base(searchCriteria)
        {
            AssetId = searchCriteria.AssetId;
            OwnerName = searchCriteria.OwnerName;
            OwnerId = searchCriteria.OwnerId;
        }

        public override SearchType Type
        {
            get { return SearchType.Basic; }
        }

        [DataMember]
        public string AssetId { get; set; }

        [DataMember]
        public string OwnerName { get; set; }

        [DataMember]
        public string OwnerId { get; set; }

        /// <summary>
        /// Only the four members marked EnumMember are part of the data contract; the names below
        /// are aliases with identical numeric values.
        /// </summary>
        [DataContract]
        public enum RecipientSearchType
        {
            [EnumMember]
            Default,

            [EnumMember]
            Owner,

            [EnumMember]
            Destination,

            [EnumMember]
            OwnerOrDestination,
            /// <summary>
            /// Recip, OwnerOnly and Owner compare equal, so a check against any one of them matches
            /// values set through any of the others.
            /// </summary>
            Recip = Owner,
            OwnerOnly = Owner,
            DestRecip = Destination,
            DestinationOnly = Destination,
            OwnerOrDestRecip = OwnerOrDestination,
        }

        [DataMember]
        public RecipientSearchType RecipSearchType { get; set; }
    }
}
