using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data
{
    /// <summary>
    /// Available data value lists that can be loaded.
    /// </summary>
    [DataContract]
    public enum IntraValueListType
    {
        /// <summary>
        /// No list with this id.
        /// </summary>
        [EnumMember]
        None = 0, 
        /// <summary>
        /// Return a list of item vars associated to a profile.
        /// </summary>
        [EnumMember]
        ItemVars = 1,
        /// <summary>
        /// Return a list of history vars associated to a profile
        /// </summary>
        [EnumMember]
        HistoryVars = 2, //IntraVarInfoCollection
        /// <summary>
        /// Return a list if possible values for a given item var. Value dependent on ID passed in.
        /// </summary>
        [EnumMember]
        ItemVarValues = 3, //IntraVarInfo (id=var#)
        /// <summary>
        /// Return a list if possible values for a given history var. Value dependent on ID passed in.
        /// </summary>
        [EnumMember]
        HistoryVarValues = 4, //IntraVarInfo (id=var#)
        /// <summary>
        /// Return a list if possible status values for a profile.
        /// </summary>
        [EnumMember]
        Statuses = 5, //IntraVarInfoCollection
        /// <summary>
        /// Return a list of desktop usable labels for variables; case sensitive id contains vars, statuses etc
        /// </summary>
        [EnumMember]
        DesktopLabels = 6, //Key value pair (loaded into hashtable)
        /// <summary>
        /// (Id) - Asset Id - returns string(s) Layout's associated.
        /// (Id) no value - returns configuration set layouts associated to the product.
        /// </summary>
        [EnumMember]
        ScreenLayouts = 7, //IntraVarInfoCollection or return null
        /// <summary>
        /// Return a list of labels for mobile screens; label data different depending on what the id value passed in is
        /// (Label)-profile, (LabelMenu) - profile & menu id, (LabelScr) - index (form #) etc..
        /// </summary>
        [EnumMember]
        MobileLabels = 8, //IntraVarInfoCollection
        /// <summary>
        /// Return list of reports
        /// </summary>
        [EnumMember]
        Reports = 9, //IntraVarInfoCollection
        /// <summary>
        /// Return case sensitive values of id and value fields
        /// (used for status keyboard shortcuts
        /// </summary>
        [EnumMember]
        StatusesIdValue = 10, //IntraVarInfoCollection
        /// <summary>
        /// if id value provided, return a value list based on the that value, else just return result for display name;
        /// </summary>
        [EnumMember]
        ValueList = 11, //IntraVarInfoCollection
        /// <summary>
        /// Returns a list of valid usernames for the system. (ID ignored.)
        /// </summary>
        [EnumMember]
        Usernames = 12, //IntraVarInfoCollection
        /// <summary>
        /// Returns a list of valid service accounts for the system. (ID ignored.)
        /// </summary>
        [EnumMember]
        ServiceAccounts = 13, //IntraVarInfoCollection
        /// <summary>
        /// Returns a list of user groups.
        /// </summary>
        [EnumMember]
        UserGroups = 14,
        /// <summary>
        /// Returns a list of desktop advanced relationships.
        /// </summary>
        [EnumMember]
        DesktopAdvancedRelationships = 15,
        /// <summary>
        /// Returns a list of client processes.
        /// </summary>
        [EnumMember]
        ClientProcesses = 16,
        /// <summary>
        /// Returns a list of configuration sets.
        /// </summary>
        [EnumMember]
        ConfigurationSets = 17,
        /// <summary>
        /// Returns a list of valid profiles for the system.
        /// </summary>
        [EnumMember]
        ProfileList = 18, //IntraVarInfoCollection
        /// <summary>
        /// Returns a list of client process automation rules.
        /// </summary>
        [EnumMember]
        ClientProcessAutomationRules = 19,
        /// <summary>
        /// Returns a list of the external carrier names
        /// </summary>
        [EnumMember]
        ExternalCarrierNames = 20, //IntraVarInfoCollection
        ActiveUserList = Usernames,
    }
}
