/*
 * Enumerates theme colours as a data contract, followed by aliases that reuse the same values.
 */
using System.Runtime.Serialization;
using Elvetix.Core.Configuration.Descriptions;

namespace Elvetix.Core.Configuration.Settings
{
    [DataContract]
    public enum ThemeColor
    {
        [EnumMember] Default = 0,
        /// <summary>
        /// System is -1, the only negative value, set apart from Default at 0 and the numbered
        /// themes 1 to 11.
        /// </summary>
        [EnumMember] System = -1,
        [EnumMember] v7_Red = 1,
        [EnumMember] v6_5 = 2,
        [EnumMember] v7_Blue = 3,
        [EnumMember] v7_Dark = 4,
        [EnumMember] v7_Teal = 5,
        [EnumMember] v8_Blue = 6,
        [EnumMember] LogisticsOs = 7,
        [EnumMember] Light_Red = 8,
        [EnumMember] Green = 9,
        [EnumMember] Orange = 10,
        [EnumMember] Black = 11,

        // Other names of the members above, as the client parts spell them.
        None = Default,
        /// <summary>
        /// Aliases lack EnumMember, so the data contract carries only the marked names for these
        /// values.
        /// </summary>
        Undefined = Default,
        UseHighContrast = System,
        Red = v7_Red,
        Blue = v7_Blue,
        Dark = v7_Dark,
        Teal = v7_Teal,
        Blue_v8 = v8_Blue,
        LogisticsOs_v8 = LogisticsOs,
    }
}
