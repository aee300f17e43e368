/*
 * Settings for an action that runs the report given by ReportId on string or number input and
 * writes the result to a file. The value list and template text for each report parameter are kept
 * in ReportParameterValues, keyed by string. The integer ExportFormat is read as
 * ReportExportFormat to pick the output file extension.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Elvetix.Core.Tasks.Actions
{
    [Serializable]
    [ZenneRixTaskAction("RunReport", "Run Report",
        GroupName = "File Actions",
        DefaultOutputVarPrefix = "reportFile",
        SupportedInput = new[] { ActionDataTypes.String, ActionDataTypes.Number },
        SupportedOutput = ActionDataTypes.File)]
    [DataContract]
    public class RunReportActionProps : FileOuptutActionPropertiesBase
    {
        // The dictionary is created here because its setter is private, so callers fill it rather
        // than replace it. DataContractSerializer does not run constructors and sets it through
        // that private setter instead.
        public RunReportActionProps()
        {
            ReportParameterValues = new Dictionary<string, ReportParameterInputValue>();
        }

        // Holds one parameter's input as a list of values plus template text, and converts itself
        // to and from a string through SimpleKeyValueSerializer for ISerialize.
        [DataContract]
        [Serializable]
        public class ReportParameterInputValue : ISerialize
        {
            public ReportParameterInputValue()
            {
            }

            public ReportParameterInputValue(List<String> value, string templateValue)
            {
                Value = value;
                TemplateValue = templateValue;
            }

            [DataMember]
            public List<String> Value { get; set; }

            [DataMember]
            public string TemplateValue { get; set; }

            public string Serialize()
            {
                return SimpleKeyValueSerializer.Serialize(this);
            }

            public void Deserialize(string serializedData)
            {
                SimpleKeyValueSerializer.Deserialize(this, serializedData);
            }
        }

        [DataMember]
        [TaskProperty("ReportId", Required = true)]
        public int ReportId { get; set; }

        [DataMember]
        [TaskProperty("ReportParameterValue")]
        public Dictionary<string, ReportParameterInputValue> ReportParameterValues { get; private set; }

        // Stored as an int rather than the enum, with Pdf cast to int as its default.
        [DataMember]
        [TaskProperty("ExportFormat", DefaultValue = (int)ReportExportFormat.Pdf)]
        public int ExportFormat { get; set; }


        public override string DefaultFileExtension
        {
            get
            {
                // Pdf and PdfNoRecordNumbers share ".pdf", while Rpt, Word and Excel give ".rpt",
                // ".doc" and ".xls". An int matching no listed case returns null.
                switch ((ReportExportFormat)ExportFormat)
                {
                    case ReportExportFormat.Pdf:
                    case ReportExportFormat.PdfNoRecordNumbers:
                        return ".pdf";

                    case ReportExportFormat.Rpt:
                        return ".rpt";

                    case ReportExportFormat.Word:
                        return ".doc";

                    case ReportExportFormat.Excel:
                        return ".xls";
                }
                return null;
            }
        }
    }
}
