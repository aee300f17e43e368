/*
 * Lists the areas of a database export as a data contract. Only Status has an explicit value, so
 * the rest count up from 0 and WindowsMobileClients is 17.
 */
using System.Runtime.Serialization;

namespace Elvetix.Core.DatabaseExport
{
    [DataContract]
    public enum Exports
    {
        [EnumMember]
        Status = 0, 
        /// <summary>
        /// Inserting a member here shifts every later value by one, while the names in the data
        /// contract stay the same.
        /// </summary>
        [EnumMember]
        GroupsAndUsers,
        [EnumMember]
        CarrierRelationships,
        [EnumMember]
        Alerts,
        [EnumMember]
        Recipients,
        [EnumMember]
        ItemVariables,
        [EnumMember]
        HistoryVariables,
        [EnumMember]
        RecipientVariables,
        [EnumMember]
        ValueLists,
        [EnumMember]
        Reports,
        [EnumMember]
        Tasks,
        [EnumMember]
        ServiceAccounts,
        [EnumMember]
        DesktopClients,
        [EnumMember]
        DesktopClientAdvancedRelationships,
        [EnumMember]
        DesktopClientLayouts,
        [EnumMember]
        WebClients,
        [EnumMember]
        AndroidClients,
        [EnumMember]
        WindowsMobileClients
	}
}
