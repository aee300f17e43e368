using System;
using System.Linq;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Reports
{
    /// <summary>
    /// A report file is a record from the Report_Files table, used in Intra to service
    /// the report file preview/download features from the reports system
    /// </summary>
    [DataContract]
    public class ReportFile
    {
        /// <summary>
        /// Defaults to the UTC time of construction. Received instances keep the sender's value, or
        /// DateTime.MinValue when the member is absent, since the serializer skips constructors.
        /// </summary>
        public ReportFile()
        {
            this.LastModified = DateTime.UtcNow;
        }

        /// <summary>
        /// Stores the array reference, so later changes to the caller's array show through Data.
        /// </summary>
        public ReportFile(string name, byte[] data) : this()
        {
            this.Name = name;
            this.Data = data;
        }

        /// <summary>
        /// Stores the Report File Id, which is used in operations that need to
        /// save changes to the file itself. This is only set on file instances
        /// that come from the data server, not on file instances that are
        /// generated as output of a report (but which may then be inserted as a file)
        /// </summary>
        [DataMember]
        public int? Id
        {
            get;
            set;
        }

        /// <summary>
        /// Stores the report file name, used in display and file download operations
        /// that are initiated in Intra next from the Reports Manager pane
        /// </summary>
        [DataMember]
        public string Name
        {
            get;
            set;
        }

        /// <summary>
        /// Stores a description of the report file from the Description column
        /// for any files stored in Intra (this is not set on report file output instances)
        /// </summary>
        [DataMember]
        public string Description
        {
            get;
            set;
        }

        /// <summary>
        /// Stores the report file content, which is used as output from those gateway service
        /// calls that create report file output (AuthGenerateReport), and also when updating the report
        /// file content from those report files that are retrieved from the Data Server, via
        /// an Update call to the gateway service
        /// </summary>
        [DataMember]
        public byte[] Data
        {
            get;
            set;
        }

        /// <summary>
        /// Stores the report file content type, which is analogous to (but not the same as) the
        /// file extension, which can be linked to the content type via the given ReportExportFormatType
        /// enum value.
        /// </summary>
        [DataMember]
        public ReportExportFormatType Format
        {
            get;
            set;
        }

        /// <summary>
        /// Stores the type of report file, which is used to differentiate scenarios where multiple
        /// report file entries exist for a single, grouped report type. For example, this allows us to
        /// differentiate a Crystal Barcode File (*.rpt) from a Crystal PDF/XLS/RPT File.
        /// </summary>
        [DataMember]
        public ReportType ReportType
        {
            get;
            set;
        }

        /// <summary>
        /// Stores the Last Modified date of the report file
        /// </summary>
        [DataMember]
        public DateTime LastModified
        {
            get; 
            set;
        }

        #region Methods
        /// <summary>
        /// Returns null when Name is unset.
        /// </summary>
        public override string ToString()
        {
            return this.Name;
        }
        #endregion Methods
    }
}
