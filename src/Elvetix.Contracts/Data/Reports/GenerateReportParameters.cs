/*
 * Serializable request to generate one report. It names the report by ID and carries the standard
 * parameters, explicit parameter values, the export format and a Readonly flag.
 */
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Reports
{
    [DataContract]
    public class GenerateReportParameters
    {
        /// <summary>
        /// The only constructor requires the report ID. StandardParameters and
        /// ReportParameterValues stay null until the caller sets them.
        /// </summary>
        public GenerateReportParameters(int reportId)
        {
            this.ReportId = reportId;
        }

        [DataMember]
        public int ReportId
        {
            get;
            set;
        }

        [DataMember]
        public IntraStandardReportParameters StandardParameters
        {
            get;
            set;
        }

		[DataMember]
		public ReportParameterInputValue[] ReportParameterValues
		{
			get;
			set;
		}

		[DataMember]
		public ReportExportFormatType ExportFormatType
		{
			get;
			set;
		}

        [DataMember]
        public bool Readonly
        {
            get;
            set;
        }
    }
}
