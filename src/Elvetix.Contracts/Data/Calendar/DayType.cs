using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Calendar
{
    [DataContract]
    public enum DayType
    {
        /// <summary>
        /// No explicit values, so the wire name, not the number, keeps these stable; reordering
        /// still changes stored ordinals.
        /// </summary>
        [EnumMember]
        BusinessDay, // Open for business
        [EnumMember]
        NonBusinessDay, // Closed for business, default for weekends, but can also be set as specific week days.
        [EnumMember]
        Holiday, // Generic holiday.
        [EnumMember]
        Custom, // This is a custom day.
    }
}
