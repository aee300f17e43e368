/*
 * One allowed value for a report parameter: the value sent to the report, the text shown to users
 * and an optional description.
 */
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Elvetix.Contracts.Data.Reports
{
    [DataContract]
    public class ReportParameterValue
    {
        public ReportParameterValue()
        {
        }

        /// <summary>
        /// Sets only the value and display text; Description stays null.
        /// </summary>
        public ReportParameterValue(string dataValue, string displayText)
        {
            this.Value = dataValue;
            this.DisplayText = displayText;
        }

        [DataMember]
        public string Description
        {
            get;
            set;
        }

        [DataMember]
        public string Value
        {
            get; 
            set;
        }

        [DataMember]
        public string DisplayText
        {
            get; 
            set;
        }
    }
}
