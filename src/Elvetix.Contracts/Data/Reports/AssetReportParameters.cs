/*
 * Report parameters for asset reports: the standard parameter set plus a list of asset IDs exposed
 * under the report parameter name "AssetId". Two static helpers work on ReportParameterInputValue
 * arrays, one to build the single input entry that carries the IDs and one to find that entry by
 * name.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.Reports
{
    [DataContract]
    public class AssetReportParameters : IntraStandardReportParameters
    {
        const string PARAMETER_ASSET_ID = "AssetId";
        public AssetReportParameters() : base()
        {
            this.AssetId = new List<string>();
        }

        /// <summary>
        /// Copies the standard values from the given instance through the base constructor, but
        /// AssetId is not copied and always starts as an empty list.
        /// </summary>
        public AssetReportParameters(IntraStandardReportParameters standardReportParameters)
            : base(standardReportParameters)
        {
            this.AssetId = new List<string>();
        }

        /// <summary>
        /// The attribute lets the base class's reflection lookup, which scans the properties of the
        /// runtime type, resolve the report parameter name "AssetId" to this list.
        /// </summary>
        [StandardReportParameter(PARAMETER_ASSET_ID)]
        [DataMember]
        public List<string> AssetId
        {
            get;
            internal set;
        }

        /// <summary>
        /// Returns a one-element array whose entry holds every ID in its Values list, in the order
        /// given. An empty sequence still gives one entry, with an empty Values list. A null
        /// sequence throws when AddRange runs.
        /// </summary>
        public static ReportParameterInputValue[] CreateReportInputValue(IEnumerable<string> assetIds)
        {
            ReportParameterInputValue inputValue = new ReportParameterInputValue();
            inputValue.Name = PARAMETER_ASSET_ID;
            inputValue.Values.AddRange(assetIds);
            inputValue.ValueType = ReportParameterValueType.String;
            return new ReportParameterInputValue[] { inputValue };
        }

        /// <summary>
        /// Gets the assetId parameter from a list of parameters, returns Null if not found
        /// </summary>
        /// <param name="inputValues"></param>
        /// <returns></returns>
        public static ReportParameterInputValue GetAssetIdInputValue(ReportParameterInputValue[] inputValues)
        {
            // Matches Name against "AssetId" ignoring case, so "assetid" is found too. Array.Find
            // returns the first match or null when there is none, and throws if the array itself
            // is null.
            return Array.Find(inputValues, p => String.Equals(p.Name, PARAMETER_ASSET_ID, StringComparison.OrdinalIgnoreCase));
        }
    }
}
