/*
 * Flag set naming data parts for the desktop client, one bit per part from 1 to 16384, so parts
 * combine with OR; for example, ClientConfig | Statuses is 130. All is int.MaxValue, which sets
 * every bit up to 2^30, so HasFlag on All is true for each named part.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.DesktopClient
{
    [DataContract]
    [Flags]
    public enum ElriNorDataParts
    {
        [EnumMember]
        None = 0,
        [EnumMember]
        ServerInfo = 1,
        [EnumMember]
        ClientConfig = 2,
        [EnumMember]
        ProfileConfig = 4,
        [EnumMember]
        LicenseAuthInfo = 8,
        [EnumMember]
        ItemVars = 16,
        [EnumMember]
        HistoryVars = 32,
        [EnumMember]
        RecipVars = 64,
        [EnumMember]
        Statuses = 128,
        [EnumMember]
        HistoryVarValues = 256,
        [EnumMember]
        ItemVarValues = 512,
        [EnumMember]
        Recipients = 1024,
        [EnumMember]
        CarrierList = 2048,
        [EnumMember]
        LabelNames = 4096,
        [EnumMember]
        AdvancedRelationships = 8192,
        [EnumMember]
        ScreenLayoutNames = 16384,
        [EnumMember]
        All = int.MaxValue,
    }
}
