/*
 * Filter for asset-count statistics: an optional date range, a grouping unit, a client name, a
 * profile, and the caller's time zone.
 */
using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Stats
{
    [DataContract]
    public class AssetCountParameters
    {
        public const string DATE_PART_DAY = "day";
        public const string DATE_PART_YEAR = "year";
        public const string DATE_PART_MONTH = "month";

        /// <summary>
        /// Defaults to grouping by day and to the Id of the local time zone of the process that
        /// creates the object.
        /// </summary>
        public AssetCountParameters()
        {
            DatePart = DATE_PART_DAY;
            ClientTimeZoneId = TimeZoneInfo.Local.Id;
        }

        [DataMember]
        public DateTime? BeginDate { get; set; }

        [DataMember]
        public DateTime? EndDate { get; set; }

        [DataMember]
        public string DatePart { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public int? ProfileId { get; set; }

        [DataMember]
        public string ClientTimeZoneId { get; set; }
    }
}
