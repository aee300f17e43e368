using System;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Reports
{
    /// <summary>
    /// Parameters for generating a report output
    /// </summary>
    [DataContract]
    public class BasicReportInputParameters
    {
        /// <summary>
        /// Stores the Windows Timezone ID of the client time zone, this the client's
        /// current, selected time zone id, which was the id used when producing any
        /// run times, etc passed in via rendering parameters
        /// </summary>
        [DataMember]
        public string ClientTimeZone
        {
            get;
            set;
        }

        /// <summary>
        /// Describes the format of the output, which determines the file contents and file extension
        /// of the generated report
        /// </summary>
        [DataMember]
        public ReportExportFormatType ReportFormat
        {
            get;
            set;
        }

        /// <summary>
        /// The default comes from the machine that builds the object. A deserialized instance keeps
        /// the sender's value, since the serializer skips constructors.
        /// </summary>
        public BasicReportInputParameters()
        {
            this.ClientTimeZone = TimeZoneInfo.Local.Id;
        }
    }
}
