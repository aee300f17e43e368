/*
 * Reasons a mobile delivery configuration fails its checks. None comes first, so the default value
 * zero means no error. Members take implicit values in declaration order, so inserting one
 * renumbers every member after it.
 */
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.ConfigurationSets
{
    [DataContract]
    public enum MobileDeliveryConfigurationErrorReason
    {
        [EnumMember]
        None,
        [EnumMember]
        ItemQueryAhIdColumnRequired,
        [EnumMember]
        ItemQueryHasUnnamedColumn,
        [EnumMember]
        SummaryQueryHasUnnamedColumn,
        [EnumMember]
        ItemQueryHasDuplicateColumnName,
        [EnumMember]
        SummaryQueryHasDuplicateColumnName,
        [EnumMember]
        ItemQueryInvalidColumn,
        [EnumMember]
        SummaryQueryInvalidColumn,
        [EnumMember]
        ReservedSummaryColumnName,
        [EnumMember]
        ReservedItemColumnName,
        [EnumMember]
        RouteNoKeyColumn,
        [EnumMember]
        RouteNoNameColumn,
    }
}
