/*
 * Report parameters for manifest reports: the standard parameter set plus one manifest ID,
 * published under the report parameter name "ManifestId" and exposed as a public constant so
 * callers can match it.
 */
using System;
using System.Runtime.Serialization;


namespace Elvetix.Contracts.Data.Reports
{
    [DataContract]
    public class ManifestReportParameters : IntraStandardReportParameters
    {
        public const string PARAMETER_MANIFEST_ID = "ManifestId";

		public ManifestReportParameters() : base()
		{
		}

        /// <summary>
        /// Copies only the standard values from the given instance; ManifestID starts null.
        /// </summary>
        public ManifestReportParameters(IntraStandardReportParameters standardParameters)
            : base(standardParameters)
        {
        }

        [StandardReportParameter(PARAMETER_MANIFEST_ID)]
        [DataMember]
        public string ManifestID { get; set; }

        /// <summary>
        /// Wraps the ID in a one-element array of string input values. A null ID still adds a list
        /// entry, so the entry's Value and IsNull then report null.
        /// </summary>
        public static ReportParameterInputValue[] CreateReportInputValues(string manifestId)
        {
            ReportParameterInputValue inputValue = new ReportParameterInputValue();
            inputValue.Name = PARAMETER_MANIFEST_ID;
            inputValue.Values.Add(manifestId);
            inputValue.ValueType = ReportParameterValueType.String;
            return new ReportParameterInputValue[] { inputValue };
        }
    }
}
